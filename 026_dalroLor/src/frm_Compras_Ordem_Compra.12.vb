' Handles field events for the purchase order form: the delivery term, buyer, requester, branch,
' quotation, freight and date boxes, plus the copy, import, authorize and reject buttons. Numeric
' code fields filter keystrokes and open a search form when the Cd_Campo_Pesq key is pressed. On
' Validating, they look the code up through an ADODB recordset and fill the matching description
' label, or cancel the focus change when no row exists. Action buttons that change the order end
' by calling Localizar, usually with Codigo_Pesquisado set to the order shown, so the form reloads
' the saved record.
Imports System.ComponentModel
Imports Microsoft.Web.WebView2.WinForms
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Partial Public Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

#Region "Campos Editáveis"

#Region "txt_PrEntrega"
    ''' <summary>
    ''' Validates the delivery term code and derives the expected delivery date from it. An empty or
    ''' non-numeric code shows the error icon but does not set e.Cancel, so focus may still leave
    ''' the box. Only a numeric code with no matching row blocks leaving the field.
    ''' </summary>
    Private Sub txt_PrEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrEntrega.Validating

        Try

            If txt_PrEntrega.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "Código do Prazo de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_PrEntrega.Text = txt_DescCampo Then
                ' When the text equals txt_DescCampo, the handler returns without querying and
                ' leaves the error icon as it was.
                Exit Sub
            ElseIf IsNumeric(txt_PrEntrega.Text) Then

                ' The status text is set first, and DoEvents lets the status bar repaint before
                ' the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Prazo de Entrega."
                Application.DoEvents()

                Dim Rst_Descricao As New ADODB.Recordset
                Dim sSQL As String

                With Rst_Descricao

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor is used so that RecordCount below holds the real row
                    ' count; a server-side forward-only ADO cursor can report -1 instead.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code is appended as a bare number, so this branch runs only after
                    ' IsNumeric accepted the text.
                    sSQL = "SELECT DS_PRAZO_ENTREGA, NR_DIAS FROM DBO.TBL_PRAZO_ENTREGA WHERE CD_PRAZO_ENTREGA = " & txt_PrEntrega.Text

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Descricao, sSQL)
                    sSQL = ""

                    ' The Finally closes the recordset even when reading a field or parsing the
                    ' emission date throws; the outer Catch then reports the error.
                    Try
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "Nenhum Prazo de Entrega com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a code that exists is typed.
                        e.Cancel = True
                    Else
                        lbl_PrEntrega.Text = .Fields("DS_PRAZO_ENTREGA").Value
                        ' Adds NR_DIAS to the emission date; for example, an emission date plus 15
                        ' days gives the date 15 days later, written as dd/MM/yyyy. If
                        ' txt_DtEmissao does not parse, CDate throws and the error goes to the
                        ' outer Catch.
                        txt_DtEntrega_Prevista.Text = Format(CDate(txt_DtEmissao.Text).AddDays(.Fields("NR_DIAS").Value), "dd/MM/yyyy")
                        ' Replaces the field's error message with an empty one once the lookup
                        ' succeeds.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                    Fechar_Recordset(Rst_Descricao)
                    End Try

                End With

                Rst_Descricao = Nothing

            Else

                ' A non-numeric code clears the description so no stale term stays shown next to
                ' invalid input.
                lbl_PrEntrega.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "Código do Prazo de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the delivery term search; frm_Nome is set to this form's name first, so the shared
    ''' value identifies the caller.
    ''' </summary>
    Private Sub btn_PrEntrega_Click(sender As Object, e As EventArgs) Handles btn_PrEntrega.Click

        Try

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqPrazo_Entrega, "frm_Prazo_Entrega", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Comprador_GotFocus(sender As Object, e As EventArgs) Handles txt_Comprador.GotFocus
        Call ComFocus(Me, txt_Comprador, "Nome do Comprador.", 0)

    End Sub

    Private Sub txt_Comprador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Comprador.KeyPress
        ' Letras receives each typed character and its result replaces it, filtering what can be
        ' entered in the buyer name.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Comprador_LostFocus(sender As Object, e As EventArgs) Handles txt_Comprador.LostFocus
        Call SemFocus(Me, txt_Comprador, 1)

    End Sub

    ''' <summary>
    ''' The buyer name is required, but an empty name only shows the error icon; e.Cancel is never
    ''' set here.
    ''' </summary>
    Private Sub txt_Comprador_Validating(sender As Object, e As CancelEventArgs) Handles txt_Comprador.Validating

        Try

            If txt_Comprador.Text = txt_DescCampo Then
                Exit Sub
            ElseIf Trim(txt_Comprador.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Comprador, "Nome do Comprador é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Comprador, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Solicitante_GotFocus(sender As Object, e As EventArgs) Handles txt_Solicitante.GotFocus
        Call ComFocus(Me, txt_Solicitante, "Nome do Solicitante.", 0)

    End Sub

    Private Sub txt_Solicitante_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Solicitante.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Solicitante_LostFocus(sender As Object, e As EventArgs) Handles txt_Solicitante.LostFocus
        Call SemFocus(Me, txt_Solicitante, 1)

    End Sub
    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq runs the branch search button's handler directly.
    ''' </summary>
    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        Copiar_Registro()

    End Sub

    ''' <summary>
    ''' frm_Chamou is set before the import detail form opens, and Localizar runs after it so the
    ''' form shows any imported data.
    ''' </summary>
    Private Sub btn_Importar_Dados_Click(sender As Object, e As EventArgs) Handles btn_Importar_Dados.Click

        frm_Chamou = Me.Name
        Call Centra_Detalhamento(frm_Importar_Lancamentos, 0)
        Call Localizar()

    End Sub
    Private Sub txt_Cotacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Cotacao.GotFocus
        Call ComFocus(Me, txt_Cotacao, "Código da Cotação.", 1)

    End Sub

    Private Sub txt_Cotacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Cotacao.LostFocus
        Call SemFocus(Me, txt_Cotacao, 1)

    End Sub

    Private Sub txt_Cotacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cotacao.KeyPress
        ' The typed character is passed to Numeros as its code and replaced by the character
        ' Numeros returns, which limits input to what Numeros accepts.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Cotacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cotacao.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Cotacao_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the quotation and shows its supplier. The quotation is optional: non-numeric text
    ''' clears both the label and the error instead of flagging it.
    ''' </summary>
    Private Sub txt_Cotacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cotacao.Validating

        Try

            If txt_Cotacao.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Cotacao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cotação Moeda."
                Application.DoEvents()

                Dim Rst_Descricao As New ADODB.Recordset
                Dim sSQL As String

                With Rst_Descricao

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' SEL_COMPRAS_COTACAO is queried only for DS_FORNECEDOR, which fills
                    ' lbl_Fornecedor_Cotacao.
                    sSQL = "SELECT DS_FORNECEDOR FROM DBO.SEL_COMPRAS_COTACAO WHERE CD_COTACAO = " & txt_Cotacao.Text

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Descricao, sSQL)
                    sSQL = ""

                    Try
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cotacao, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' An unknown quotation number blocks leaving the box until it is corrected
                        ' or made non-numeric.
                        e.Cancel = True
                    Else
                        lbl_Fornecedor_Cotacao.Text = .Fields("DS_FORNECEDOR").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cotacao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                    Fechar_Recordset(Rst_Descricao)
                    End Try

                End With

                Rst_Descricao = Nothing

            Else
                lbl_Fornecedor_Cotacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cotacao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when both codes are numeric and the quotation loaded through
    ''' CotacaoServico belongs to a different supplier than txt_Fornecedor. In that case it also
    ''' shows the error on the supplier box. For example, quotation supplier 12 with 15 typed gives
    ''' True; 12 with 12 gives False.
    ''' </summary>
    Private Function ValidarFornecedorCotacao() As Boolean

        ' Or evaluates both IsNumeric calls; either non-numeric value returns False before any
        ' lookup.
        If IsNumeric(txt_Fornecedor.Text) = False Or IsNumeric(txt_Cotacao.Text) = False Then
            Return False
        End If

        Dim cotacaoBanco As Mivorio.Empresarial.Entities.Cotacao = (New Mivorio.Empresarial.Negocios.Compras.CotacaoServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)).ObterCotacao(CInt(txt_Cotacao.Text))

        ' Both sides are compared as integers, so "012" and "12" count as the same supplier.
        If cotacaoBanco.CodigoFornecedor <> CInt(txt_Fornecedor.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, CorrigirMensagemConformeRamoAtividade("Ordem de compra com cotação Vinculada, impossível alterar fornecedor!"), ErrorIconAlignment.MiddleLeft)
            Return True
        End If

        Return False

    End Function

    Private Sub btn_Cotacao_Click(sender As Object, e As EventArgs) Handles btn_Cotacao.Click

        Try

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCompras_Cotacao, "frm_Compras_Cotacao", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Guards run in order: no numeric order code, or a total of zero or less, ends the click
    ''' silently. The authorization dialog opens only when no authorizing user is shown, or when
    ''' status is 5, the value btn_Reprovar_Click writes. A rejected order can therefore be
    ''' authorized again.
    ''' </summary>
    Private Sub btn_Autorizar_Click(sender As Object, e As EventArgs) Handles btn_Autorizar.Click

        Try

            If IsNumeric(lbl_Cod.Text) = False Then
                Exit Sub
            ElseIf CDbl(ed_VlTotal.Text) <= 0 Then
                Exit Sub
            ElseIf Trim(lbl_Usuario_Autorizou.Text) = "" Or CDbl(ed_Status.Text) = 5 Then

                frm_Chamou = Me.Name
                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                ' X_Autorizou_Credito is read right after the dialog call. Only when it is True is
                ' the order reloaded by its code.
                If X_Autorizou_Credito = True Then

                    Codigo_Pesquisado = CLng(lbl_Cod.Text)
                    Call Localizar()

                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rejection needs three things in turn: the X_REPROVA_ORDEM_COMPRA permission on the current
    ''' user's row in TBL_USUARIOS, a Yes to the confirmation, and a non-blank reason. Any failed
    ''' step leaves the order unchanged.
    ''' </summary>
    Private Sub btn_Reprovar_Click(sender As Object, e As EventArgs) Handles btn_Reprovar.Click

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Usuário Reprova OC."
            Application.DoEvents()

            ' Busca_Campo_Tabela reads the permission column for Codigo_Usuario, and CBool turns
            ' it into the yes/no decision.
            If CBool(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_REPROVA_ORDEM_COMPRA",
                                  "TBL_USUARIOS",
                                  "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) = False Then

                MsgBox(CorrigirMensagemConformeRamoAtividade("Usuário sem Permissão para Reprovar Ordem de Compras."),
                       MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            Else

                ' Answering No falls into the empty Then branch and does nothing.
                If MsgBox("Confirma Reprovar Ordem de Compra?", MsgBoxStyle.Question +
                          MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                Else

                    Dim x_Motivo_Reprovacao As String = ""

                    x_Motivo_Reprovacao = InputBox("Digite o Motivo da Reprovação : ", "Motivo Reprovação", "")

                    ' Trim makes a reason of only spaces count as missing, and the update is
                    ' skipped.
                    If Trim(x_Motivo_Reprovacao) = "" Then
                        MsgBox("O Motivo da Reprovação deve ser Informado. Operação não Realizada.",
                               MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                    Else

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status."
                        Application.DoEvents()

                        ' Sets status 5, the rejecting user, the server's current date and the
                        ' reason in one statement. Replace doubles each single quote so the reason
                        ' stays inside the SQL literal: a reason of don't becomes don''t.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET CD_STATUS = 5, CD_USUARIO_REPROVOU = " & Codigo_Usuario & ", DT_REPROVACAO = GETDATE(), DS_MOTIVO_REPROVADO = '" & Replace(x_Motivo_Reprovacao, "'", "''") & "' WHERE CD_ORDEM_COMPRA = " & lbl_Cod.Text)

                        ' The order is reloaded so the new status and rejection data appear on
                        ' screen.
                        Codigo_Pesquisado = CLng(lbl_Cod.Text)
                        Call Localizar()
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_Frete.GotFocus
        Call ComFocus(Me, txt_Frete, "Código do Frete.", 1)

    End Sub

    Private Sub txt_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_Frete.LostFocus
        Call SemFocus(Me, txt_Frete, 1)

    End Sub

    Private Sub txt_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Frete.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Frete_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Frete.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Frete_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Freight is required. An empty code clears the label and shows the error, and a non-numeric
    ''' code does the same without cancelling. Only a numeric code with no row in TBL_FRETES keeps
    ''' focus in the box.
    ''' </summary>
    Private Sub txt_Frete_Validating(sender As Object, e As CancelEventArgs) Handles txt_Frete.Validating

        Try

            If txt_Frete.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Frete.Text = ""
                Exit Sub
            ElseIf txt_Frete.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Frete.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Application.DoEvents()

                Dim Rst_Descricao As New ADODB.Recordset
                Dim sSQL As String

                With Rst_Descricao

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount reliable for the zero-row test below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    sSQL = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & txt_Frete.Text

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Descricao, sSQL)
                    sSQL = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Frete.Text = .Fields("DS_FRETE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed directly here; if reading DS_FRETE throws, control
                    ' jumps to the outer Catch before this line.
                    .Close()

                End With

                Rst_Descricao = Nothing

            Else
                lbl_Frete.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Frete_Click(sender As Object, e As EventArgs) Handles btn_Frete.Click

        Try

            ' The "_Frete" suffix sets frm_Nome to a value different from the plain form name used
            ' by the other searches, and frm_PesqPadrao is opened with an empty form name.
            frm_Nome = Me.Name & "_Frete"
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_DtRecebimento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtRecebimento.GotFocus
        Call ComFocus(Me, txt_DtRecebimento, "Data de Recebimento.", 0)

    End Sub

    Private Sub txt_DtRecebimento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtRecebimento.LostFocus
        Call SemFocus(Me, txt_DtRecebimento, 1)

    End Sub

    ''' <summary>
    ''' Date boxes use the same Numeros filter as the code boxes; Format_Data on Validating handles
    ''' the date format itself.
    ''' </summary>
    Private Sub txt_DtRecebimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtRecebimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' The receipt date is optional: blank text clears the error. Otherwise Format_Data checks the
    ''' text and may reformat the box. When it returns False, focus stays in the field.
    ''' </summary>
    Private Sub txt_DtRecebimento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtRecebimento.Validating

        Try

            If Trim(txt_DtRecebimento.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtRecebimento, "", ErrorIconAlignment.MiddleLeft)
            Else
                If Not Format_Data(txt_DtRecebimento, txt_DtRecebimento.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_DtEntrega_Prevista_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega_Prevista.GotFocus
        Call ComFocus(Me, txt_DtEntrega_Prevista, "Data Prevista da Entrega.", 0)

    End Sub

    Private Sub txt_DtEntrega_Prevista_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega_Prevista.LostFocus
        Call SemFocus(Me, txt_DtEntrega_Prevista, 1)

    End Sub

    Private Sub txt_DtEntrega_Prevista_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEntrega_Prevista.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Accepts a blank expected delivery date, or a value Format_Data approves. This box is also
    ''' written by txt_PrEntrega_Validating when a delivery term is found.
    ''' </summary>
    Private Sub txt_DtEntrega_Prevista_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEntrega_Prevista.Validating

        Try

            If Trim(txt_DtEntrega_Prevista.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega_Prevista, "", ErrorIconAlignment.MiddleLeft)
            Else
                If Not Format_Data(txt_DtEntrega_Prevista, txt_DtEntrega_Prevista.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)

    End Sub

    ''' <summary>
    ''' One handler filters keystrokes for txt_Codigo, txt_Nr_Controle and txt_Ordem_Trabalho, so
    ''' changing it changes all three boxes.
    ''' </summary>
    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress, txt_Nr_Controle.KeyPress, txt_Ordem_Trabalho.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)

    End Sub
#End Region

#End Region

End Class
