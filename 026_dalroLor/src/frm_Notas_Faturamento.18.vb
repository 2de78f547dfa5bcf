' Handles the user events of the billing note form: focus and keystroke handling per field,
' lookups that check typed codes against the database, and buttons that print reports, send XML
' files or open search and detail screens. Each lookup builds a client-side ADODB Recordset on the
' shared connection CnBanco, opens it through Abrir_RecordSet, reads the first row and closes it.
' Shared state such as frm_Nome, frm_Chamou and Codigo_Pesquisado is assigned before another
' screen or Localizar is called, so these values must be set first. The print and file-sending
' buttons act only when _statusLancamento is Confirmado. Most handlers catch exceptions and pass
' the message plus the handler's name to Trata_Erros.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub btn_Transportador_Redespacho_Click(sender As Object, e As EventArgs) Handles btn_Transportador_Redespacho.Click
        Try
            ' The suffix added to the form name lets the shared frm_Nome tell this transporter
            ' search apart from other searches, such as the history button, which stores the bare
            ' form name.
            frm_Nome = Me.Name & "_Transportador_Redespacho"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        ' The multi-currency receipt group is hidden and HabilitaCamposRecebimentoMoeda(2) runs
        ' before Copiar_Registro, so the copy starts with that panel closed.
        gbxRecebimentoDiversasMoedas.Visible = False
        HabilitaCamposRecebimentoMoeda(2)
        Copiar_Registro()
    End Sub
    Private Sub btn_ImprimirLancamentoAtual_Click(sender As Object, e As EventArgs) Handles btn_ImprimirLancamentoAtual.Click
        ' When the entry is not Confirmado the click does nothing and shows no message.
        If _statusLancamento = EStatusLancamento.Confirmado Then
            Relatorio_Conferencia()
        End If
    End Sub
    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The key code goes through Numeros, and the code it returns replaces the typed character,
        ' so that filter decides what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' No lookup runs when the text equals txt_DescCampo.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            ' Non-numeric text skips the query, but the status bar is still reset to "Pronto."
            ' below.
            If IsNumeric(txt_Codigo.Text) Then
                Dim TbDados As New Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                ' DoEvents lets the status text paint before the query blocks the UI thread.
                Application.DoEvents()

                Const Tabela As String = "TBL_NOTAS_FATURAMENTO"
                Dim SQL As String
                With TbDados
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO RecordCount return the real row count, which
                    ' the test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim usuarioRepositorio = New UsuarioRepositorio(_repositorio)

                ' The current user is loaded only to decide whether the query is limited to one
                ' branch.
                Dim usuario = usuarioRepositorio.ObterUsuario(Integer.Parse(Codigo_Usuario))
                ' Administrators can open entries from any branch of the company, and other users
                ' only from Codigo_Filial; for example code 15, company 1, branch 3 and a
                ' non-admin user give "... WHERE (CD_LANCAMENTO = 15) AND (CD_EMPRESA = 1) AND
                ' (CD_FILIAL = 3)".
                SQL = $"SELECT CD_LANCAMENTO FROM DBO.{Tabela} WHERE (CD_LANCAMENTO = {txt_Codigo.Text}) AND (CD_EMPRESA = {Codigo_Empresa}) {If(usuario.Administrador, "", $"AND (CD_FILIAL = {Codigo_Filial})")}"
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbDados, SQL)
                SQL = String.Empty
                If TbDados.RecordCount > 0 Then
                    ' Codigo_Pesquisado is assigned before Localizar runs, so the found code is in
                    ' place when the record is loaded.
                    Codigo_Pesquisado = TbDados.Fields("CD_LANCAMENTO").Value
                    Localizar()
                Else
                    MsgBox("Nenhum Registro Localizado!" & vbCrLf &
                           "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    ' With no match, focus goes back to the box, the code is cleared and Novo(0)
                    ' resets the form.
                    If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                    txt_Codigo.Text = ""
                    Novo(0)
                End If
                TbDados.Close()
                TbDados = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, "")
        End Try
    End Sub
    Private Sub btn_DisponibilizarArquivoXMLNFeViaFTP_Click(sender As Object, e As EventArgs) Handles btn_DisponibilizarArquivoXMLNFeViaFTP.Click
        ' Both an authorized NF-e and a confirmed entry are required; And evaluates both sides,
        ' which is harmless here.
        If _statusLancamento = EStatusLancamento.Confirmado And _statusNfe = EStatusNfe.Autorizada Then
            frm_Chamou = Me.Name & "_Danfe"
            ' Any value of X_Armazena_XML other than the exact string "True" sends the file
            ' through Arquivo_XML_FTP; otherwise Armazena_XML_WCF receives the NF-e number, client
            ' and entry code, and the success message appears only when it returns True.
            If X_Armazena_XML <> "True" Then
                Arquivo_XML_FTP(True)
            Else
                If Funcoes.Armazena_XML_WCF(0, ed_NFE.Text, txt_Cliente.Text, lbl_Cod.Text, Nothing) = True Then MsgBox("Arquivos Enviados com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            End If
        End If
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History opens only when txt_Codigo holds a numeric code.
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub btn_ImprimirFatura_Click(sender As Object, e As EventArgs) Handles btn_ImprimirFatura.Click
        If _statusLancamento = EStatusLancamento.Confirmado Then
            Dim codigoSerie As Long
            ' A blank or non-numeric series exits silently.
            If Not Long.TryParse(Trim(txt_SerieNF.Text), codigoSerie) Then Exit Sub
            ' Invariant culture keeps group separators out of the filter, e.g. series 2 gives
            ' "(CD_SERIE = 2)"; the invoice report runs only when Busca_Campo_Tabela returns True
            ' for X_FATURA under that filter.
            If Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_FATURA", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "(CD_SERIE = " & codigoSerie.ToString(Globalization.CultureInfo.InvariantCulture) & ")", "", "") Then Relatorio_Fatura()
        End If
    End Sub
    Private Sub txt_VlCotacao_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.GotFocus
        ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)
    End Sub
    Private Sub txt_VlCotacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
        ' NumerosD gets the active control's current text along with the key code, so its result
        ' can depend on what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlCotacao_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.LostFocus
        SemFocus(Me, txt_VlCotacao, 1)
    End Sub

    Private Sub txt_VlCotacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCotacao.Validating
        Try
            If txt_VlCotacao.Text = txt_DescCampo Then Exit Sub
            ' The value is reformatted only when it differs from txt_DescCampo.
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus
        ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub
    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus
        SemFocus(Me, txt_Moeda, 1)
    End Sub
    Private Sub txt_Moeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq acts like clicking the currency search
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Moeda_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Dim TbDados As New Recordset
                Dim SQL As String

                With TbDados
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The KeyPress filter and the IsNumeric check come before the code is concatenated
                ' into the query.
                SQL = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbDados, SQL)
                SQL = String.Empty
                ' An unknown currency sets the error icon and cancels validation, so focus stays
                ' in the box until the code is corrected.
                If TbDados.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Moeda.Text = TbDados.Fields("DS_MOEDA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    ' The exchange rate is fetched only after a currency code is matched.
                    Get_Cotacao_Moeda()
                End If
                TbDados.Close()
                TbDados = Nothing
            Else
                ' Blank or non-numeric text clears the description and any earlier error icon
                ' instead of flagging the field.
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click
        Try
            frm_Nome = Me.Name & "_Moeda"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
            ' After the search screen returns, the rate is refreshed only if a numeric code is now
            ' in txt_Moeda.
            If IsNumeric(txt_Moeda.Text) Then
                Get_Cotacao_Moeda()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub lkb_Cliente_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Cliente.LinkClicked
        ' Codigo_Pesquisado is overwritten only when the client code is numeric; otherwise it
        ' keeps whatever value it held before Get_Tela_Padrao(0) opens.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Cliente.Text) Then
            Codigo_Pesquisado = txt_Cliente.Text
        End If
        Get_Tela_Padrao(0)
    End Sub

    Private Sub txt_Local_Embarque_GotFocus(sender As Object, e As EventArgs) Handles txt_Local_Embarque.GotFocus
        ComFocus(Me, txt_Local_Embarque, "Local do Embarque.", 0)
    End Sub

    Private Sub txt_Local_Embarque_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Local_Embarque.KeyPress
        ' Letras is called with False for this field and for the UF field below.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Local_Embarque_LostFocus(sender As Object, e As EventArgs) Handles txt_Local_Embarque.LostFocus
        SemFocus(Me, txt_Local_Embarque, 1)
    End Sub

    Private Sub txt_UF_Embarque_GotFocus(sender As Object, e As EventArgs) Handles txt_UF_Embarque.GotFocus
        ComFocus(Me, txt_UF_Embarque, "UF do Embarque.", 0)
    End Sub

    Private Sub txt_UF_Embarque_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_UF_Embarque.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_UF_Embarque_LostFocus(sender As Object, e As EventArgs) Handles txt_UF_Embarque.LostFocus
        SemFocus(Me, txt_UF_Embarque, 1)
    End Sub

    Private Sub txt_UF_Embarque_Validating(sender As Object, e As CancelEventArgs) Handles txt_UF_Embarque.Validating
        Try
            If txt_UF_Embarque.Text = txt_DescCampo Then Exit Sub

            ' Blank text clears the state description and the error icon; any other text is looked
            ' up in TBL_ENDERECO_ESTADOS.
            If Trim(txt_UF_Embarque.Text) <> "" Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF."
                Application.DoEvents()

                Dim TbDados As New Recordset
                Dim SQL As String
                With TbDados
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' Single quotes are doubled so a quote typed by the user stays inside the SQL
                ' string literal.
                SQL = "SELECT DS_ESTADO FROM DBO.TBL_ENDERECO_ESTADOS WHERE DS_UF = '" & Replace(txt_UF_Embarque.Text, "'", "''") & "'"
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbDados, SQL)
                SQL = String.Empty
                ' An unknown UF sets the error icon and cancels validation, the same rule as the
                ' currency field.
                If TbDados.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_UF_Embarque, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_UF_Embarque.Text = TbDados.Fields("DS_ESTADO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_UF_Embarque, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbDados.Close()
                TbDados = Nothing

            Else
                lbl_UF_Embarque.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_UF_Embarque, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_ImprimirLaudo_Click(sender As Object, e As EventArgs) Handles btn_ImprimirLaudo.Click
        If _statusLancamento = EStatusLancamento.Confirmado Then
            Relatorio_Laudo()
        End If
    End Sub
    Private Sub btn_InformacoesDeExportacao_Click(sender As Object, e As EventArgs) Handles btn_InformacoesDeExportacao.Click
        Try
            ' An entry without a numeric code is saved first, and the export details never open if
            ' saving still leaves no code.
            If IsNumeric(lbl_Cod.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            Else
                ' For a saved entry, the user is asked to save only when the permission row allows
                ' changes and btn_Editar is disabled.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                            Gravar(0)
                        End If
                    End If
                End If
            End If

            ' After the export detail screen closes, the entry is reloaded through
            ' Codigo_Pesquisado and Localizar so the form shows the current data.
            Centra_Detalhamento(frm_Notas_Faturamento_Exportacao, 1)

            Codigo_Pesquisado = lbl_Cod.Text

            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Async Sub btn_ConsultaSituacaoNFSe_Click(sender As Object, e As EventArgs) Handles btn_ConsultaSituacaoNFSe.Click
    End Sub
    ''' <summary>
    ''' Reads CD_STATUS_NFSE for the current entry through _repositorio and calls Documento_Cancela
    ''' only when that status is 5 and the entry is Confirmado; any other combination returns
    ''' without action.
    ''' </summary>
    Private Sub CancelarDocumentoNfse()
        Dim sqlStatusNfse = $"SELECT CD_STATUS_NFSE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {lbl_Cod.Text}"
        Dim statusNfse = _repositorio.BuscarPorQuery(Of Integer)(sqlStatusNfse)

        If statusNfse = 5 AndAlso
           _statusLancamento = EStatusLancamento.Confirmado Then

            Documento_Cancela()
        End If
    End Sub
    Private Async Sub btn_ConsultaLoteNFSe_Click(sender As Object, e As EventArgs) Handles btn_ConsultaLoteNFSe.Click
    End Sub

End Class
