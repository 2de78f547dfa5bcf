' Handles the header fields of the other-notes form (branch, document number, issue and posting
' dates, and the freight, other, discount and insurance values) and the buttons that open the
' payment, item and service detail screens. Most fields follow one cycle: GotFocus calls
' Procedures.ComFocus, KeyPress filters characters, LostFocus calls Procedures.SemFocus, and
' Validating checks the value and flags it through frm_Principal.ErrorProvider or a message box.
' Handlers share state through Variaveis (txt_DescCampo, Codigo_Empresa, Codigo_Pesquisado) and
' the form flags X_Digitacao_Retroativa, FormaEmissaoTerceiros and X_Alterou_Valores. The detail
' buttons need a saved record, so they may call Gravar first, and they reload the note with
' Localizar afterwards. Handler failures go to Procedures.Trata_Erros with the method name.
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.DBO
Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leaving the branch box hands it to Procedures.SemFocus with Direita_Zeros justification, and
    ''' any failure is routed to Trata_Erros so it doesn't escape the event.
    ''' </summary>
    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        Try

            Call Procedures.SemFocus(Me, ed_Filial, Procedures.Justifica.Direita_Zeros)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' Each keystroke is replaced by what Funcoes.Numeros returns for its character code, so
        ' that filter decides which keys reach the box; both date boxes use the same filter.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the branch code against TBL_EMPRESAS_FILIAIS for the current company and shows its
    ''' description in lbl_Filial. Only the not-found case sets e.Cancel; an empty or non-numeric
    ''' code shows the error icon but lets focus move on.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object, e As CancelEventArgs)
        Dim tmp_Filial As ADODB.Recordset
        Dim tmp_cmd_SQL As String
        Dim tmp_Cd_Filial As Long

        Try

            ' An empty box leaves lbl_Filial as it was and returns before any query.
            If ed_Filial.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Text equal to the shared Variaveis.txt_DescCampo value skips the lookup and leaves
            ' the current error state untouched.
            If ed_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' The query uses the parsed Long rather than the raw text, so leading zeros drop out:
            ' a box holding 0007 queries CD_FILIAL = 7.
            If Long.TryParse(ed_Filial.Text, tmp_Cd_Filial) Then

                ' DoEvents lets the status bar repaint before the blocking query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                tmp_Filial = New ADODB.Recordset

                ' Procedimento para Abrir tabela            ' 
                ' Só alterar o nome e o titulo da janela    ' 
                With tmp_Filial

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor is what lets RecordCount below report the real row
                    ' count instead of -1.
                    .CursorLocation = 3                 ' ADODB.CursorLocationEnum.adUseClient

                    ' Atualiza o Command com o Comando SQL      
                    tmp_cmd_SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & tmp_Cd_Filial.ToString() & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, tmp_Filial, tmp_cmd_SQL)
                    tmp_cmd_SQL = String.Empty

                    ' Zero rows cancels validation, so focus stays in the box until a code that
                    ' exists is typed.
                    If .RecordCount = 0 Then

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        ' Only the first row's DS_FILIAL is read; passing an empty message next
                        ' removes an icon left by an earlier failed attempt.
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' Closing here runs for both the found and the not-found result.
                    .Close()

                    tmp_Filial = Nothing

                End With

            Else

                ' Text that doesn't parse as a Long, such as digits beyond its range, clears the
                ' description and flags the box without cancelling.
                lbl_Filial.Text = ""

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub txt_Documento_GotFocus(sender As Object, e As EventArgs)
        Try

            ' The same hint text is shown again from txt_Documento_Validating when a third-party
            ' note has no number.
            Call Procedures.ComFocus(Me, ed_Documento, "Número do Documento fiscal.", Procedures.Alinhamento_Foco_nMivorio.Esquerda)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub txt_Documento_LostFocus(sender As Object, e As EventArgs)
        Try

            Call Procedures.SemFocus(Me, ed_Documento, Procedures.Justifica.Direita_Zeros)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub txt_Documento_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Unlike the numeric boxes, the document box filters through Funcoes.Letras with False as
        ' the second argument, and CChar keeps the first character of the returned string.
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.GotFocus
        ' Date boxes reuse the numeric key filter; turning the typed digits into a date is left to
        ' Funcoes.Format_Data in Validating.
        Call Procedures.ComFocus(Me, txt_DtEmissao, "Data de Emissão.", Procedures.Alinhamento_Foco_nMivorio.Esquerda)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.LostFocus
        Call Procedures.SemFocus(Me, txt_DtEmissao, Procedures.Justifica.Direita_Zeros)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the issue date only when the box has text. A failed Format_Data cancels, but a date
    ''' other than the server's only sets the error icon, so focus may still leave, unlike
    ''' txt_DtLancamento_Validating, which cancels.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEmissao.Validating
        Try

            If Trim(txt_DtEmissao.Text) <> "" Then

                ' Format_Data receives the box itself as well as its text, so it can rewrite the
                ' box; False means the text was not accepted as a date.
                If Not Funcoes.Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then

                    e.Cancel = True
                    Exit Sub

                End If

                ' The same-day rule applies only when both X_Digitacao_Retroativa and
                ' FormaEmissaoTerceiros are False.
                If Not X_Digitacao_Retroativa Then

                    If Not FormaEmissaoTerceiros Then

                        ' The comparison is between strings, so the box must be in the same format
                        ' as the value Busca_DataHora_Servidor returns; equal dates written
                        ' differently count as different.
                        If txt_DtEmissao.Text <> Funcoes.Busca_DataHora_Servidor(1) Then

                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data não pode ser diferente da Data Atual.", ErrorIconAlignment.MiddleLeft)

                        End If

                    End If

                End If

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus
        Call Procedures.ComFocus(Me, txt_DtLancamento, "Data de Saída.", Procedures.Alinhamento_Foco_nMivorio.Esquerda)
    End Sub

    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus
        Call Procedures.SemFocus(Me, txt_DtLancamento, Procedures.Justifica.Direita_Zeros)
    End Sub

    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same checks as the issue date with an extra IsDate guard, but a mismatch with the server
    ''' date shows a message box and cancels, so the posting date can't be left different from the
    ''' server date unless either flag is set.
    ''' </summary>
    Private Sub txt_DtLancamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtLancamento.Validating
        Try

            If Trim(txt_DtLancamento.Text) <> "" Then

                If Not Funcoes.Format_Data(txt_DtLancamento, txt_DtLancamento.Text) Then

                    e.Cancel = True
                    Exit Sub

                End If

                If Not X_Digitacao_Retroativa Then

                    If Not FormaEmissaoTerceiros Then

                        If IsDate(txt_DtLancamento.Text) Then

                            If txt_DtLancamento.Text <> Funcoes.Busca_DataHora_Servidor(1) Then

                                MsgBox("A Data não pode ser diferente da Data Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                e.Cancel = True

                            End If

                        End If

                    End If

                End If

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the branch lookup and, when the box then differs from txt_DescCampo, loads that
    ''' branch's active note series and runs txt_SerieNF_Validating on it; with no numeric series
    ''' both series fields are cleared.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs)
        Dim Tmp_Serie As String
        Dim Tmp_Cd_Filial As Long

        Variaveis.frm_Nome = Me.Name
        Call Procedures.Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        If ed_Filial.Text <> Variaveis.txt_DescCampo Then

            frm_Principal.st_Status.Text = "Buscando Série NF da Filial."
            Application.DoEvents()

            If Long.TryParse(ed_Filial.Text, Tmp_Cd_Filial) Then
                ' Only a series with X_ATIVO = 1 is read; for branch 12 the filter is CD_FILIAL =
                ' 12 AND CD_EMPRESA = the current company AND X_ATIVO = 1.
                Tmp_Serie = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, _
                                            "CD_SERIE", _
                                            "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", _
                                            "CD_FILIAL = " & Tmp_Cd_Filial.ToString() & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND X_ATIVO = 1", "", "")
            Else
                Tmp_Serie = ""
            End If

            ' A result that isn't numeric, including the blank set when the branch code doesn't
            ' parse, is treated as no series for the branch.
            If IsNumeric(Tmp_Serie) Then

                Dim ex As New System.ComponentModel.CancelEventArgs

                frm_Principal.st_Status.Text = "Buscando dados da Série."
                Application.DoEvents()

                txt_SerieNF.Text = Tmp_Serie
                ' The validating handler is called directly with a new CancelEventArgs whose
                ' Cancel value is never read, so it fills the series data but cannot block this
                ' click.
                txt_SerieNF_Validating(Me, ex)

                ' Clearing txt_DescCampo means later comparisons against it match only an empty
                ' box.
                Variaveis.txt_DescCampo = ""

            Else
                MsgBox("Nenhuma Série de Nota Fiscal esta Vinculada para a Filial Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                txt_SerieNF.Text = ""
                lbl_SerieNF.Text = ""

            End If

        End If

    End Sub

    ''' <summary>
    ''' When FormaEmissaoTerceiros is False the number is optional, and text equal to txt_DescCampo
    ''' leaves the error state as it is. When it is True, a blank number is flagged and focus is
    ''' pulled back with Select and Focus instead of e.Cancel. Every other case clears the box's
    ''' error icon.
    ''' </summary>
    Private Sub txt_Documento_Validating(sender As Object, e As CancelEventArgs)
        Try

            If Not FormaEmissaoTerceiros AndAlso ed_Documento.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            ElseIf String.IsNullOrWhiteSpace(Trim(ed_Documento.Text)) AndAlso FormaEmissaoTerceiros Then

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Documento, "Número da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Call Procedures.ComFocus(Me, ed_Documento, "Número do Documento fiscal.", Procedures.Alinhamento_Foco_nMivorio.Esquerda)

                ed_Documento.Select()
                ed_Documento.Focus()

                Exit Sub

            End If

            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Documento, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    ''' <summary>
    ''' The prompt is shown only to users whose TbPermissoes row has X_Alterar True and only while
    ''' btn_Editar is disabled. Cancel keeps the form open, Yes saves through Gravar(0), and No
    ''' clears the error icons and disposes the form when the MDI parent is closing.
    ''' </summary>
    Private Sub frm_Outras_Notas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", CType(MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, MsgBoxStyle), My.Application.Info.Title)

                        Case MsgBoxResult.Cancel

                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes

                            Call Gravar(0)

                        Case MsgBoxResult.No

                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then

                                Me.Dispose()

                            End If

                    End Select

                End If

                ' This runs after any answer except Cancel and overwrites e.Cancel, so even after
                ' Yes the form stays open whenever Verifica_ErrorProvider returns True for it.
                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub txt_VlFrete_NF_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_NF.GotFocus
        Try

            Call Procedures.ComFocus(Me, txt_VlFrete_NF, "Valor do Frete da Nota Fiscal.", Procedures.Alinhamento_Foco_nMivorio.Esquerda)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub txt_VlFrete_NF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFrete_NF.KeyPress
        ' Typing is refused when Verifica_Itens returns True; the key is still passed through
        ' NumerosD, which also receives the active control's current text. The other three value
        ' boxes do the same.
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_NF_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_NF.LostFocus
        Try

            Call Procedures.SemFocus(Me, txt_VlFrete_NF, Procedures.Justifica.Direita_Zeros)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub txt_VlFrete_NF_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlFrete_NF.Validating
        Try

            If txt_VlFrete_NF.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            End If

            ' Text equal to txt_DescCampo skips it; otherwise Formata_Campos runs, and the outros,
            ' desconto and seguro boxes trigger it the same way.
            Call Formata_Campos()

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub txt_VlFrete_NF_TextChanged(sender As Object, e As EventArgs) Handles txt_VlFrete_NF.TextChanged
        ' Any text change, including one made from code, raises X_Alterou_Valores; nothing in
        ' these handlers resets it.
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_VlOutras_GotFocus(sender As Object, e As EventArgs) Handles txt_VlOutras.GotFocus
        Call Procedures.ComFocus(Me, txt_VlOutras, "Outros Valores.", Procedures.Alinhamento_Foco_nMivorio.Esquerda)
    End Sub

    Private Sub txt_VlOutras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlOutras.KeyPress
        e.Handled = Verifica_Itens()

        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlOutras_LostFocus(sender As Object, e As EventArgs) Handles txt_VlOutras.LostFocus
        Call Procedures.SemFocus(Me, txt_VlOutras, Procedures.Justifica.Direita_Zeros)
    End Sub

    Private Sub txt_VlOutras_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlOutras.Validating
        Try

            If txt_VlOutras.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            End If

            Call Formata_Campos()

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub txt_VlOutras_TextChanged(sender As Object, e As EventArgs) Handles txt_VlOutras.TextChanged
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        Try

            Call Procedures.ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", Procedures.Alinhamento_Foco_nMivorio.Esquerda)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        e.Handled = Verifica_Itens()

        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.LostFocus
        Try

            Call Procedures.SemFocus(Me, txt_VlDesconto, Procedures.Justifica.Direita_Zeros)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub txt_VlDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto.Validating
        Try

            If txt_VlDesconto.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            End If

            ' Formata_Campos runs first, so the division below reads the boxes as it left them.
            Call Formata_Campos()

            ' Discount as a percentage of the note total: a discount of 15 on a total of 300 gives
            ' 15 / 300 * 100 = 5, passed on as the string "5". Both operands are Double, so a zero
            ' total yields Infinity rather than an exception, while an empty or non-numeric box
            ' makes CDbl throw into the Catch.
            Dim tmpPercentualDesconto As Double = CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotalNF.Text) * 100
            Get_Verifica_Percentual_Desconto_FrPagto(CStr(tmpPercentualDesconto), True, 0)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub txt_VlDesconto_TextChanged(sender As Object, e As EventArgs) Handles txt_VlDesconto.TextChanged
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_VlSeguro_GotFocus(sender As Object, e As EventArgs) Handles txt_VlSeguro.GotFocus
        Call Procedures.ComFocus(Me, txt_VlSeguro, "Valor do Seguro.", Procedures.Alinhamento_Foco_nMivorio.Esquerda)
    End Sub

    Private Sub txt_VlSeguro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlSeguro.KeyPress
        e.Handled = Verifica_Itens()

        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlSeguro_LostFocus(sender As Object, e As EventArgs) Handles txt_VlSeguro.LostFocus
        Call Procedures.SemFocus(Me, txt_VlSeguro, Procedures.Justifica.Direita_Zeros)
    End Sub

    Private Sub txt_VlSeguro_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlSeguro.Validating
        Try

            If txt_VlSeguro.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            End If

            Call Formata_Campos()

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub txt_VlSeguro_TextChanged(sender As Object, e As EventArgs) Handles txt_VlSeguro.TextChanged
        X_Alterou_Valores = True
    End Sub

    Private Sub ed_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Filial.KeyDown
        Try

            ' The key held in Variaveis.Cd_Campo_Pesq opens the branch lookup, passing the
            ' KeyEventArgs on as the click's EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                Call btn_Filial_Click(sender, e)

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try

            ' The same shortcut key opens the payment-form lookup through btn_FrPagto_Click.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                Call btn_FrPagto_Click(sender, e)

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the multiple-payment screen for this note. Without a numeric code Gravar(0) runs first
    ''' and the handler stops if saving still left none; with a code, a user allowed to alter whose
    ''' btn_Editar is disabled is asked whether to save. Afterwards Codigo_Pesquisado and Localizar
    ''' reload the note so changes made on that screen appear here.
    ''' </summary>
    Private Sub btn_Detalhamento_Parcelas_Click(sender As Object, e As EventArgs) Handles btnFormasMultiplasPagamento.Click
        Try

            ' A True result from Set_Registro_Bloqueado for TbNotaEmitida stops the handler before
            ' anything is saved.
            If Procedures.Set_Registro_Bloqueado(True, 1, TbNotaEmitida, Me) Then
                Exit Sub
            End If

            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        Dim mResult = MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
                        If mResult = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            ' The view model gets the OUTRAS_NOTAS origin, the current company, branch, note code
            ' and user as Integers, the shared repository instance and True. lbl_Cod.Text is
            ' numeric by now, but a value beyond Int32 range would still make CInt throw into the
            ' Catch.
            Dim viewModel As New Mivorio.Empresarial.Design.ViewModels.PagamentosViewModel(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.OUTRAS_NOTAS,
                                                                                           CInt(Variaveis.Codigo_Empresa),
                                                                                           CInt(Variaveis.Codigo_Filial),
                                                                                           CInt(lbl_Cod.Text),
                                                                                           CInt(Variaveis.Codigo_Usuario),
                                                                                           RepositorioBaseEmpresarial.ObterInstancia,
                                                                                           True)

            ' ChamarTela takes frm_Principal.boot, the view model and a title text; the reload
            ' below runs once the call returns.
            IntegracaoWindowsForms.ChamarTela(Of Mivorio.Empresarial.Design.ViewModels.PagamentosViewModel)(frm_Principal.boot, viewModel, "Integração ecommerce")

            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub btn_Detalhamento_Itens_Click(sender As Object, e As EventArgs)
        Try

            ' This check runs before the lock test, so it happens even when the record turns out
            ' to be locked.
            Call Funcoes.ValidaAlteraçãoClassificacaoCabecalho(txt_Entidade.Text, txtUltimaClassificacao.Text)

            If Procedures.Set_Registro_Bloqueado(True, 1, TbNotaEmitida, Me) Then

                Exit Sub

            End If

            If IsNumeric(lbl_Cod.Text) = False Then

                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then

                    Exit Sub

                End If

            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then
                        Dim mResult = MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title)

                        If mResult = MsgBoxResult.Yes Then

                            Call Gravar(0)

                        End If

                    End If

                End If

            End If

            ' The same save-then-open flow as the payment button, here opening the items detail
            ' form.
            Call Procedures.Centra_Detalhamento(frm_Outras_Notas_Itens, 1)

            ' The label text goes into Codigo_Pesquisado by implicit conversion here, whereas the
            ' payment handler uses CLng.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    ''' <summary>
    ''' The same save-then-open flow for the services detail form, without the classification check
    ''' done for items.
    ''' </summary>
    Private Sub btn_Detalhamento_Servicos_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Servicos.Click
        Try

            If Procedures.Set_Registro_Bloqueado(True, 1, TbNotaEmitida, Me) Then

                Exit Sub

            End If

            If IsNumeric(lbl_Cod.Text) = False Then

                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then

                    Exit Sub

                End If

            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then
                        Dim mResult = MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title)

                        If mResult = MsgBoxResult.Yes Then

                            Call Gravar(0)

                        End If

                    End If

                End If

            End If

            Call Procedures.Centra_Detalhamento(frm_Outras_Notas_Servicos, 1)

            Variaveis.Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)

        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ' Observations only get a focus hint; no key filter or validation is attached in these
        ' handlers.
        Call Procedures.ComFocus(Me, txt_OBS, "Observações Gerais.", Procedures.Alinhamento_Foco_nMivorio.Esquerda)
    End Sub
End Class
