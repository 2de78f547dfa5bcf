' Drives an email compose form that checks the sender, recipient, subject and message fields and
' works out how to send based on which form opened it. When the form is shown, FormShow loads the
' user's email and reads Variaveis.frm_Chamou. For several note forms it counts the notes marked
' for transmission, and any count above zero locks the per-message fields for a multiple send. Two
' boleto and NFSe callers instead start sending at once. Button handlers manage attachments and
' contact lookups, and the helper functions resolve wallet codes from the calling form into
' listaCarteiras or query a wallet's PDF value.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB
Imports System.Windows.Forms
Imports System.IO
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Boleto
Imports calviFen.DeclaracaoImportacao
Imports Mivorio.Empresarial.Entities.DTO.EntradaDTO

Partial Public Class frm_Email
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used only by BuscarPDFCarteiraDeposito to run its SQL, so it must hold an instance before
    ''' that function is called, or the call fails on Nothing.
    ''' </summary>
    Private _repositorioBase As RepositorioBase

    ''' <summary>
    ''' Holds distinct, positive wallet codes collected by AlimentarListaCarteiraComOrigem, which
    ''' calls Contains on it, so the list must already exist when that method runs.
    ''' </summary>
    Private listaCarteiras As List(Of Integer)
    ''' <summary>
    ''' Number of notes marked for transmission, worked out in FormShow; any value above zero puts
    ''' the form into multiple-send mode.
    ''' </summary>
    Private Qtde_Cliente_NF As Long

    ''' <summary>
    ''' Declared here so FormShow can disable these labels and the contacts button along with their
    ''' text boxes in multiple-send mode.
    ''' </summary>
    Friend WithEvents lab_Destinatario As System.Windows.Forms.Label
    Friend WithEvents lblAssunto As System.Windows.Forms.Label
    Friend WithEvents lblMensagem As System.Windows.Forms.Label
    Friend WithEvents btn_Contatos As System.Windows.Forms.Button

#Region " Tratamento dos TextBox "
#Region " txt_Rementente "
    ''' <summary>
    ''' Each text box hands a short hint text to ComFocus on entry and calls SemFocus on exit; every
    ''' field below repeats this pair.
    ''' </summary>
    Private Sub txt_Rementente_GotFocus(sender As Object, e As EventArgs) Handles txt_Rementente.GotFocus
        ComFocus(Me, txt_Rementente, "Email do Remetente.", 0)
    End Sub

    Private Sub txt_Rementente_LostFocus(sender As Object, e As EventArgs) Handles txt_Rementente.LostFocus
        SemFocus(Me, txt_Rementente, 1)
    End Sub

    ''' <summary>
    ''' e.Cancel is never set, so an empty sender only raises the error indicator and focus can
    ''' still leave the field.
    ''' </summary>
    Private Sub txt_Rementente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Rementente.Validating
        Try
            ' Trim makes a whitespace-only address count as empty.
            If Trim(txt_Rementente.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, _
                              txt_Rementente, _
                              "O Email do Remetente é Obrigatório", _
                              ErrorIconAlignment.MiddleLeft)
            Else
                ' The empty message resets the indicator once the field has text, so a corrected
                ' field no longer shows the error.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Rementente, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' The current method's name, read through reflection, is added to the message so the
            ' report shows which handler failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " txt_Destinatario "
    Private Sub txt_Destinatario_GotFocus(sender As Object, e As EventArgs) Handles txt_Destinatario.GotFocus
        ComFocus(Me, txt_Destinatario, "Email do Destinatário.", 0)
    End Sub

    Private Sub txt_Destinatario_LostFocus(sender As Object, e As EventArgs) Handles txt_Destinatario.LostFocus
        SemFocus(Me, txt_Destinatario, 1)
    End Sub

    Private Sub txt_Destinatario_Validating(sender As Object, e As CancelEventArgs) Handles txt_Destinatario.Validating
        Try
            If Trim(txt_Destinatario.Text) = "" Then
                ' When empty, the recipient box is switched back on so the user can fill the
                ' required field.
                txt_Destinatario.Enabled = True
                Provider_Erro(frm_Principal.ErrorProvider, _
                              txt_Destinatario, _
                              "O Email do Destinatário é Obrigatório", _
                              ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Destinatario, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " txt_Assunto "
    Private Sub txt_Assunto_GotFocus(sender As Object, e As EventArgs) Handles txt_Assunto.GotFocus
        ComFocus(Me, txt_Assunto, "Assunto do Email.", 0)
    End Sub

    Private Sub txt_Assunto_LostFocus(sender As Object, e As EventArgs) Handles txt_Assunto.LostFocus
        SemFocus(Me, txt_Assunto, 1)
    End Sub

    Private Sub txt_Assunto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Assunto.Validating
        Try
            If Trim(txt_Assunto.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, _
                              txt_Assunto, _
                              "O Assunto do Email é Obrigatório", _
                              ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Assunto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " txt_Mensagem "
    Private Sub txt_Mensagem_GotFocus(sender As Object, e As EventArgs) Handles txt_Mensagem.GotFocus
        ComFocus(Me, txt_Mensagem, "Dados da Mensagem de Envio.", 0)
    End Sub

    Private Sub txt_Mensagem_LostFocus(sender As Object, e As EventArgs) Handles txt_Mensagem.LostFocus
        SemFocus(Me, txt_Mensagem, 1)
    End Sub

    Private Sub txt_Mensagem_Validating(sender As Object, e As CancelEventArgs) Handles txt_Mensagem.Validating
        Try
            If Trim(txt_Mensagem.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, _
                              txt_Mensagem, _
                              "Os dados da menagem é Obrigatório", _
                              ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Mensagem, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#End Region

#Region " Form "
    ''' <summary>
    ''' Runs after the form first becomes visible, so the message boxes and status text in FormShow
    ''' appear over a drawn window.
    ''' </summary>
    Private Sub frm_Email_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        FormShow()
    End Sub

    ''' <summary>
    ''' Public so it can also be called directly; the branch taken depends entirely on the calling
    ''' form's name in Variaveis.frm_Chamou.
    ''' </summary>
    Public Sub FormShow()
        Try
            Get_Email_Usuario()

            Select Case Variaveis.frm_Chamou
                Case "frm_Notas_Faturamento_Dinamico_Danfe",
                     "frm_Notas_Faturamento_Dinamico_NFSe",
                     "frm_Notas_Faturamento_Dinamico_NF",
                     "frm_Notas_Faturamento_Dinamico_NFS"


                    ' A non-numeric label is overwritten with 1 so that CDbl below cannot throw;
                    ' for example, a blank label becomes 1, 1 > 1 is false, and the count is
                    ' skipped.
                    If Not IsNumeric(frm_Notas_Faturamento_Dinamico.lbl_NrDanfe_Impressas.Text) Then frm_Notas_Faturamento_Dinamico.lbl_NrDanfe_Impressas.Text = 1
                    If CDbl(frm_Notas_Faturamento_Dinamico.lbl_NrDanfe_Impressas.Text) > 1 Then

                        st_Status.Text = "Aguarde... Verificando Quantidade NF/Cliente as Enviar Email."
                        ' Lets the status text repaint before a scan over the grid that may take a
                        ' while.
                        Application.DoEvents()

                        Qtde_Cliente_NF = 0

                        ' Rows are only scanned when Tem_Itens_Selecionados reports a selection on
                        ' X_TRANSMITIR.
                        If Tem_Itens_Selecionados(frm_Notas_Faturamento_Dinamico.dgv_Nota, frm_Notas_Faturamento_Dinamico.Ds_Nota, "X_TRANSMITIR") Then
                            If frm_Notas_Faturamento_Dinamico.dgv_Nota.RowCount > 0 Then

                                For I = 0 To frm_Notas_Faturamento_Dinamico.dgv_Nota.RowCount - 1
                                    ' DBNull cells are skipped before CBool; for rows holding
                                    ' True, DBNull and False the count ends at 1.
                                    If Not IsDBNull(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(I).Cells("X_TRANSMITIR").Value) Then

                                        If CBool(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(I).Cells("X_TRANSMITIR").Value) = True Then
                                            Qtde_Cliente_NF += 1
                                        End If

                                    End If
                                Next I

                            End If
                        End If

                        ' Only this branch also locks subject and message, because one typed text
                        ' cannot fit several notes; the other note branches lock only the
                        ' recipient.
                        If Qtde_Cliente_NF > 0 Then
                            MsgBox("ATENÇÃO..." & vbNewLine & "Campos Destinatário, Assunto e Mensagem foram Desabilitados para Envio Multiplo de Email! ", _
                                    MsgBoxStyle.Information, _
                                    My.Application.Info.Title)

                            btn_Contatos.Enabled = False
                            txt_Destinatario.Enabled = False
                            lab_Destinatario.Enabled = False

                            lblAssunto.Enabled = False
                            txt_Assunto.Enabled = False

                            lblMensagem.Enabled = False
                            txt_Mensagem.Enabled = False
                        End If
                    End If
                Case "frm_Outras_Notas_Dinamico_Danfe"
                    If Not IsNumeric(frm_Outras_Notas_Dinamico.lbl_NrDanfe_Impressas.Text) Then frm_Outras_Notas_Dinamico.lbl_NrDanfe_Impressas.Text = 1
                    If CDbl(frm_Outras_Notas_Dinamico.lbl_NrDanfe_Impressas.Text) > 1 Then

                        st_Status.Text = "Aguarde... Verificando Quantidade NF/Cliente as Enviar Email."
                        Application.DoEvents()

                        ' Same count as the loop above, written as LINQ; AndAlso keeps CBool from
                        ' ever seeing a DBNull value.
                        Qtde_Cliente_NF = frm_Outras_Notas_Dinamico.dgv_Nota.Rows.OfType(Of DataGridViewRow)().Count(Function(xyz) Not IsDBNull(xyz.Cells("X_TRANSMITIR").Value) AndAlso CBool(xyz.Cells("X_TRANSMITIR").Value))

                        If Qtde_Cliente_NF > 0 Then
                            MsgBox("ATENÇÃO..." & vbNewLine & "Campo Destinatário foi Desabilitado para Envio Multiplo de Email! ", _
                                    MsgBoxStyle.Information, _
                                    My.Application.Info.Title)

                            btn_Contatos.Enabled = False
                            txt_Destinatario.Enabled = False
                            lab_Destinatario.Enabled = False
                        End If
                    End If
                Case "frm_Pedidos_Faturamento_Agrupado_Danfe"
                    If Not IsNumeric(frm_Pedidos_Faturamento_Agrupado.lbl_NrDanfe_Impressas.Text) Then frm_Pedidos_Faturamento_Agrupado.lbl_NrDanfe_Impressas.Text = 1
                    If CDbl(frm_Pedidos_Faturamento_Agrupado.lbl_NrDanfe_Impressas.Text) > 1 Then

                        st_Status.Text = "Aguarde... Verificando Quantidade NF/Cliente as Enviar Email."
                        Application.DoEvents()

                        ' Counts from TMP_NFE_DANFE, filtered by the current user's code, instead
                        ' of a grid; the collective-printing branch below uses the same query.
                        Qtde_Cliente_NF = Busca_Count_Agrupado("NR_CHAVE_NFE", "TMP_NFE_DANFE", "CD_USUARIO = " & Codigo_Usuario)

                        If Qtde_Cliente_NF > 0 Then
                            MsgBox("ATENÇÃO..." & vbNewLine & "Campo Destinatário foi Desabilitado para Envio Multiplo de Email! ", _
                                    MsgBoxStyle.Information, _
                                    My.Application.Info.Title)

                            btn_Contatos.Enabled = False
                            txt_Destinatario.Enabled = False
                            lab_Destinatario.Enabled = False
                        End If
                    End If
                Case "frm_Impressao_Coletiva_Notas_Fiscais_Danfe"
                    If Not IsNumeric(frm_Impressao_Coletiva_Notas_Fiscais.lbl_NrDanfe_Impressas.Text) Then frm_Impressao_Coletiva_Notas_Fiscais.lbl_NrDanfe_Impressas.Text = 1
                    If CDbl(frm_Impressao_Coletiva_Notas_Fiscais.lbl_NrDanfe_Impressas.Text) > 1 Then

                        st_Status.Text = "Aguarde... Verificando Quantidade NF/Cliente as Enviar Email."
                        Application.DoEvents()

                        Qtde_Cliente_NF = Busca_Count_Agrupado("NR_CHAVE_NFE", "TMP_NFE_DANFE", "CD_USUARIO = " & Codigo_Usuario)

                        If Qtde_Cliente_NF > 0 Then
                            MsgBox("ATENÇÃO..." & vbNewLine & "Campo Destinatário foi Desabilitado para Envio Multiplo de Email! ", _
                                    MsgBoxStyle.Information, _
                                    My.Application.Info.Title)

                            btn_Contatos.Enabled = False
                            txt_Destinatario.Enabled = False
                            lab_Destinatario.Enabled = False
                        End If
                    End If
                Case "frm_Financeiro_Baixa_Titulos_Boletos"
                    ' For boleto settlement nothing is locked; an empty recipient just gets focus
                    ' so the user types it first.
                    If String.IsNullOrEmpty(txt_Destinatario.Text) = True Then
                        txt_Destinatario.Focus()
                    End If
                Case "frm_Financeiro_Boletos_Impressao_Coletiva_Boletos"
                    ' Collective boletos send right away only when the collective-send flag is on;
                    ' the NFSe case below always sends without user input.
                    If Variaveis.X_Envio_Coletivo_Boleto = True Then
                        Executar_Envio_Email()
                    End If
                Case "frm_Impressao_Coletiva_Notas_Fiscais_NFSe"
                    Executar_Envio_Email()
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

#Region " Botoes "
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        ' Disposing the form throws away typed fields and chosen attachments.
        Me.Dispose()
    End Sub

    Private Sub btn_Contatos_Click(sender As Object, e As EventArgs) Handles btn_Contatos.Click
        ' frm_Nome tells the contact search which form asked, so the chosen contact goes back to
        ' this form.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqEmail_Contatos, "", False, False)
    End Sub

    Private Sub btn_Anexo_Click(sender As Object, e As EventArgs) Handles btn_Anexo.Click
        Try
            Dim abrir_Doc As New Windows.Forms.OpenFileDialog()
            abrir_Doc.Title = "Selecione o Documento"
            abrir_Doc.InitialDirectory = My.Application.Info.DirectoryPath
            abrir_Doc.Filter = "Documento (*.*) |*.*"

            If abrir_Doc.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If Trim(abrir_Doc.FileName) <> "" Then
                    If System.IO.File.Exists(abrir_Doc.FileName) Then
                        ' The path goes into both the attachment collection and the visible list,
                        ' and only for files that exist on disk.
                        _arquivosAnexados.Add(abrir_Doc.FileName)
                        lst_Anexos.Items.Add(abrir_Doc.FileName)
                    End If
                End If
            End If

            abrir_Doc.FileName = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Remover_Anexo_Click(sender As Object, e As EventArgs) Handles btn_Remover_Anexo.Click
        Try
            ' Answering No exits before any change.
            If MsgBox("Confirma Remover Anexo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            If lst_Anexos.Items.Count > 0 Then
                ' With no item selected, SelectedIndex is -1, RemoveAt throws, and the Catch hands
                ' the error to Trata_Erros.
                lst_Anexos.Items.RemoveAt(lst_Anexos.SelectedIndex)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Copia_Oculta_GotFocus(sender As Object, e As EventArgs) Handles txt_Copia_Oculta.GotFocus
        ComFocus(Me, txt_Copia_Oculta, "Cópia Oculta.", 0)
    End Sub

    Private Sub txt_Copia_Oculta_LostFocus(sender As Object, e As EventArgs) Handles txt_Copia_Oculta.LostFocus
        SemFocus(Me, txt_Copia_Oculta, 1)
    End Sub

    Private Sub btn_Copia_Oculta_Click(sender As Object, e As EventArgs) Handles btn_Copia_Oculta.Click
        ' The suffix sets this lookup apart from the recipient lookup, which sends the bare form
        ' name.
        frm_Nome = Me.Name & "_Copia_Oculta"
        Centra_Pesquisa(frm_PesqEmail_Contatos, "", False, False)
    End Sub


    ''' <summary>
    ''' A non-numeric code leaves codigo at 0, so the query runs with CD_CARTEIRA = 0 (for example
    ''' "12a" becomes 0); ISNULL turns a null column into an empty string.
    ''' </summary>
    Private Function BuscarPDFCarteiraDeposito(codigoCarteira As String) As String
        Dim codigo As Long = 0
        Long.TryParse(codigoCarteira, codigo)
        Return _repositorioBase.BuscarPorQuery(Of String)(String.Format("SELECT ISNULL(DS_PDF_DEPOSITO, '') FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {0}", codigo))
    End Function

    ''' <summary>
    ''' Forms with one wallet field return its text. Note forms return
    ''' SelecionaCodigoCarteiraNotaFiscal's result. List-based forms fill listaCarteiras through
    ''' AlimentarListaCarteira and fall through to String.Empty, which is also what an unknown form
    ''' name gets.
    ''' </summary>
    Private Function BuscarCodigoCarteiraFormCampoCarteiraUtilizado(nomeFormUtilizado As String) As String
        'Utilização do frm usado
        Select Case nomeFormUtilizado
            Case "frm_Financeiro_Boletos_Impressao_Coletiva_Boletos"
                Return frm_Financeiro_Boletos_Impressao_Coletiva.txt_Carteira.Text
            Case "frm_Financeiro_Baixa_Titulos_Boletos"
                Return frm_Financeiro_Baixa_Titulos.txt_Carteira.Text
            Case "frm_Pedidos_Faturamento_Agrupado_Danfe"
                Return frm_Pedidos_Faturamento_Agrupado.txt_Carteira.Text
            Case "frm_Notas_Faturamento_RPS", "frm_Notas_Faturamento_Danfe", "frm_Outras_Notas_Danfe",
             "frm_Notas_Faturamento_Cancelamento", "frm_Outras_Notas_Cancelamento",
             "frm_Notas_Faturamento_Carta_Correcao", "frm_Outras_Notas_Carta_Correcao",
             "frm_NFE_Manifesto_Destinatario", "frm_NFE_Manifesto_Destinatario_Importacao",
             "frm_Notas_Faturamento_NFSe_RPS", "frm_Notas_Faturamento_Dinamico_RPS",
             "frm_Notas_Faturamento_NFSe"
                Return SelecionaCodigoCarteiraNotaFiscal()
            Case "frm_NFe_Gerenciamento"
                ' These list-based branches do not return; callers must read listaCarteiras rather
                ' than the empty return value.
                AlimentarListaCarteira(frm_NFe_Gerenciamento.listaLancamentos, 1)
            Case "frm_Notas_Faturamento_Dinamico_Danfe", "frm_Notas_Faturamento_Dinamico_NFSe", "frm_Notas_Faturamento_Dinamico_NF"
                AlimentarListaCarteira(frm_Notas_Faturamento_Dinamico.listaLancamentos, 1)
            Case "frm_Impressao_Coletiva_Notas_Fiscais_Danfe", "frm_Impressao_Coletiva_Notas_Fiscais_NFSe"
                AlimentarListaCarteira(frm_Impressao_Coletiva_Notas_Fiscais.listaLancamentos, 1)
            Case "frm_Outras_Notas_Dinamico_Danfe"
                ' Only this caller passes 2 to AlimentarListaCarteira; every other list-based
                ' caller passes 1.
                AlimentarListaCarteira(frm_Outras_Notas_Dinamico.listaLancamentos, 2)
        End Select

        Return String.Empty
    End Function

    ''' <summary>
    ''' Walks two lists by the same index, so listaOrigem must have at least as many items as
    ''' listaLancamentos or indexing fails. "NFV" entries look up the wallet through invoicing notes
    ''' and "NFO" through other notes.
    ''' </summary>
    Private Sub AlimentarListaCarteiraComOrigem(ByVal listaLancamentos As List(Of Integer), ByVal listaOrigem As List(Of String))

        If listaLancamentos IsNot Nothing AndAlso listaLancamentos.Count > 0 Then
            Dim i As Integer = 0
            Dim combo As Integer = 0

            For i = 0 To listaLancamentos.Count - 1
                If listaOrigem(i) = "NFV" Then
                    combo = BuscarCodigoCarteiraNotasFaturamento(listaLancamentos(i))
                ElseIf listaOrigem(i) = "NFO" Then
                    combo = BuscarCodigoCarteiraOutrasNotas(listaLancamentos(i))
                End If

                ' Only new codes above zero are kept; starting from an empty list, codes 5, 5, 0,
                ' 7 leave it holding 5 and 7.
                If listaCarteiras.Contains(combo) = False AndAlso combo > 0 Then
                    listaCarteiras.Add(combo)
                End If
            Next
        End If
    End Sub

#End Region

End Class
