' Field events and toolbar buttons for a notes form, in a partial class that shares its fields and
' helpers with the rest of the form. Most Validating handlers follow one pattern: skip when the
' text equals Variaveis.txt_DescCampo, post a status message, open a client-side ADODB recordset
' on ConexaoBd.CnBanco through Abrir_RecordSet, then fill a description label and set or clear the
' ErrorProvider message, cancelling validation when a required lookup finds nothing. The
' _statusLancamento and _statusNfe fields gate the print and XML export buttons. The globals
' frm_Nome and frm_Chamou are written just before a search or detail form is opened, so that form
' can tell which screen and field called it.
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Utilitarios
Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Looks up the NF series for the current filial and company and shows its description. The
    ''' outcome depends on whether third-party emission is on.
    ''' </summary>
    Private Sub txt_SerieNF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SerieNF.Validating
        Try
            ' When the field holds the Variaveis.txt_DescCampo text, the handler returns here, so
            ' the focus move at the end is skipped too.
            If txt_SerieNF.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SerieNF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Nota Fiscal."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim SQL As String
                ' niCad and Rst point to the same recordset object, so closing niCad also closes
                ' what Abrir_RecordSet filled in Rst.
                Dim niCad As ADODB.Recordset = Rst
                niCad.ActiveConnection = ConexaoBd.CnBanco
                niCad.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The filial is parsed as Long and written with the invariant culture, so " 003 "
                ' becomes "3". A non-numeric filial throws, and the Catch below reports it.
                SQL = "SELECT DS_SERIE" & _
                      " FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS" & _
                      " WHERE CD_SERIE = " & txt_SerieNF.Text & " AND CD_FILIAL = " & Long.Parse(Trim(ed_Filial.Text)).ToString(Globalization.CultureInfo.InvariantCulture) & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND X_ATIVO = 1"
                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, Rst, SQL)
                SQL = String.Empty

                ' With no matching active series, FormaEmissaoTerceiros decides the result. When
                ' it is on, the label and error are cleared and focus may leave the field.
                ' Otherwise the error is shown and e.Cancel keeps focus in the field.
                If niCad.RecordCount = 0 Then
                    If FormaEmissaoTerceiros Then
                        lbl_SerieNF.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    End If
                Else
                    lbl_SerieNF.Text = niCad.Fields("DS_SERIE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", ErrorIconAlignment.MiddleLeft)
                    ' A valid series triggers the series check and refreshes the buttons that
                    ' depend on the emission mode.
                    Verifica_Serie_NF()
                    ControlarBotoesFormaEmissaoTerceiros()
                End If
                niCad.Close()
                Rst = Nothing
                niCad = Nothing
            Else
                ' Non-numeric or empty input shows the required message but does not cancel, so
                ' the user can still leave the field.
                lbl_SerieNF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, ex)
        End Try

        ' Runs after the Try block whatever the lookup found. It then sends focus to txtSintegra
        ' when enabled, or else to ed_Documento when it can take focus.
        ControlarEdicaoCamposFormaEmissaoTerceiros()

        If txtSintegra.Enabled Then
            txtSintegra.Focus()
        Else
            If ed_Documento.CanFocus Then ed_Documento.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Opens the filial-series search. The same series check and emission-mode refreshes as in the
    ''' Validating handler run once Centra_Pesquisa returns.
    ''' </summary>
    Private Sub btn_SerieNF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_SerieNF.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF")

            Verifica_Serie_NF()

            ControlarBotoesFormaEmissaoTerceiros()

            ControlarEdicaoCamposFormaEmissaoTerceiros()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ImprimirEtiquetasNF.Click
        ' Labels are printed only when the entry is in the Faturado status. For any other status
        ' the button does nothing.
        If _statusLancamento = Enums.Faturamento.EStatusLancamento.Faturado Then ' Aqui, Normal Mesmo
            Relatorio_Etiqueta()
        End If
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ImprimirEtiquetasMateriais.Click
        ' frm_Chamou is set first, so the label form opened next can identify this form as its
        ' caller.
        frm_Chamou = Me.Name
        CentraMDIFilho(frm_Principal, frm_Materiais_Etiquetas)
    End Sub

    Private Sub txt_VlFrete_FOB_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_FOB.GotFocus
        ' ComFocus receives the hint text for this field. SemFocus in LostFocus is its
        ' counterpart.
        ComFocus(Me, txt_VlFrete_FOB, "Valor do Frete FOB.", 1)
    End Sub

    Private Sub txt_VlFrete_FOB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFrete_FOB.KeyPress
        ' NumerosD gets the key code together with the current text of the active control, and its
        ' result replaces the typed character.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_FOB_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_FOB.LostFocus
        SemFocus(Me, txt_VlFrete_FOB, 1)
    End Sub

    Private Sub txt_VlFrete_FOB_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFrete_FOB.Validating
        ' Reformats the form's values whenever the freight field is validated.
        Formata_Campos()
    End Sub

    Private Sub btn_Integracao_Contabil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Integracao_Contabil.Click
        ' The accounting lookup opens only when lbl_Cod holds a number, that is, once a record is
        ' loaded.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_Consulta_Lancamentos_Contabeis, frm_Nome)
        End If
    End Sub

    Private Sub txt_Transportador_Redespacho_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador_Redespacho.GotFocus
        ComFocus(Me, txt_Transportador_Redespacho, "Código do Transportador de Redespacho.", 1)
    End Sub

    Private Sub txt_Transportador_Redespacho_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador_Redespacho.LostFocus
        SemFocus(Me, txt_Transportador_Redespacho, 1)
    End Sub

    Private Sub txt_Transportador_Redespacho_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador_Redespacho.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Transportador_Redespacho_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador_Redespacho.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the same search the button
            ' does. The KeyEventArgs is passed along as plain EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Transportador_Redespacho_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the redespatch carrier code against the entities marked as carriers, and shows the
    ''' carrier name.
    ''' </summary>
    Private Sub txt_Transportador_Redespacho_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador_Redespacho.Validating
        Try
            If txt_Transportador_Redespacho.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Transportador_Redespacho.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador Redespacho."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim SQL As String
                Dim niCad As ADODB.Recordset = Rst
                niCad.ActiveConnection = ConexaoBd.CnBanco
                niCad.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The query filters on X_Transportador only. X_ATIVO is selected so an inactive
                ' carrier can get its own message instead of "not found".
                SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE, X_ATIVO" & _
                      " FROM DBO.TBL_ENTIDADES" & _
                      " WHERE CD_ENTIDADE = " & txt_Transportador_Redespacho.Text & " AND X_Transportador = 1"
                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, Rst, SQL)
                SQL = String.Empty

                If niCad.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "Nenhum Transportador com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' An inactive carrier keeps focus in the field and cancels validation. The
                    ' recordset is closed before the early exit.
                    If niCad.Fields("X_ATIVO").Value = False Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "Transportador não está ativo", ErrorIconAlignment.MiddleLeft)
                        txt_Transportador_Redespacho.Focus()
                        e.Cancel = True
                        niCad.Close()
                        Exit Sub
                    Else
                        lbl_Transportador_Redespacho.Text = niCad.Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
                niCad.Close()
                Rst = Nothing
                niCad = Nothing
            Else
                ' A non-numeric or empty value clears the name and the error without cancelling,
                ' so the field can stay blank.
                lbl_Transportador_Redespacho.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub btn_Transportador_Redespacho_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Transportador_Redespacho.Click
        Try
            ' The suffix on frm_Nome tells the shared entity search which field on this form to
            ' fill.
            frm_Nome = Me.Name & "_Transportador_Redespacho"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub btn_Importar_Dados_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Importar_Dados.Click
        frm_Chamou = Me.Name
        ' After the import form is shown, Localizar reloads the current record.
        Centra_Detalhamento(frm_Importar_Lancamentos)

        ' Aqui Chama Carga
        Localizar()
    End Sub

    Private Sub btn_Copiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Copiar.Click
        Copiar_Registro()
    End Sub

    Private Sub btn_ImprimirLancamentoAtual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ImprimirLancamentoAtual.Click
        ' Pega Pedido Gerado
        If _statusLancamento <> Enums.Faturamento.EStatusLancamento.NFeSCancelada Then
            Relatorio_Conferencia()
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.")
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo)
    End Sub

    ''' <summary>
    ''' Finds a note by code within the current company, then loads it through Localizar. The code
    ''' is used for searching only.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                Dim Rst As New Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim Mensagem As String
                Dim niCad As ADODB.Recordset = Rst
                niCad.ActiveConnection = ConexaoBd.CnBanco
                niCad.CursorLocation = CursorLocationEnum.adUseClient

                ' The logged-in user is loaded only to read the Administrador flag. Integer.Parse
                ' throws on a non-numeric user code, which the Catch reports.
                Dim _usuarioRepositorio As UsuarioRepositorio = New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
                Dim usuario As Usuario = _usuarioRepositorio.ObterUsuario(Integer.Parse(Variaveis.Codigo_Usuario))

                ' Administrators search every filial. For other users, with filial 2 for example,
                ' the query gains "AND (CD_FILIAL = 2)".
                Mensagem = $"SELECT CD_NOTA FROM DBO.TBL_NOTAS_EMITIDAS WHERE (CD_NOTA = {txt_Codigo.Text}) AND (CD_EMPRESA = {Variaveis.Codigo_Empresa}) {If(usuario.Administrador, "", $"AND (CD_FILIAL = {Variaveis.Codigo_Filial})")}"
                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, Rst, Mensagem)
                Mensagem = String.Empty

                If niCad.RecordCount > 0 Then
                    ' Localizar is called right after the found code is stored in
                    ' Codigo_Pesquisado.
                    Codigo_Pesquisado = niCad.Fields("CD_NOTA").Value
                    Localizar()
                Else
                    ' When nothing is found, the user is told the code is only for searching. The
                    ' field is then cleared and Novo(0) resets the form.
                    MsgBox("Nenhum Registro Localizado!" & vbNewLine &
                           "O Código Digitado é Utilizado Apenas para Pesquisa.",
                           MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                           My.Application.Info.Title)
                    If txt_Codigo.Enabled Then txt_Codigo.Focus()
                    txt_Codigo.Text = ""
                    Novo(0)
                End If
                niCad.Close()
                Rst = Nothing
                niCad = Nothing
            End If
            ' The status bar is reset here for both numeric and non-numeric input. The DescCampo
            ' early return skips it.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, ex)
        End Try
    End Sub


    Private Sub btn_DisponibilizarArquivoXMLNFeViaFTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DisponibilizarArquivoXMLNFeViaFTP.Click
        ' XML files are sent only for a Faturado entry whose NFe is Autorizada. Both conditions
        ' must hold.
        If _statusLancamento = Enums.Faturamento.EStatusLancamento.Faturado And
           (_statusNfe = Enums.Faturamento.EStatusNfe.Autorizada) Then
            frm_Chamou = Me.Name & "_Danfe"
            ' X_Armazena_XML is compared with the string "True". Any other value, including
            ' differently cased text, takes the FTP branch.
            If X_Armazena_XML = "True" Then
                ' The success message appears only when Armazena_XML_WCF returns True.
                If Funcoes.Armazena_XML_WCF(1, ed_NFE.Text, txt_Entidade.Text, lbl_Cod.Text) Then
                    MsgBox("Arquivos Enviados com Sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                End If
            Else
                Arquivo_XML_FTP(True)
            End If
        End If
    End Sub

    Private Sub btn_Custos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Custos.Click
        ' Cost breakdown details open only when a record code is loaded in lbl_Cod.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Me.Name
            Centra_Detalhamento(frm_Custos_Desdobramentos)
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change log search depends on the numeric txt_Codigo value, not on lbl_Cod.
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
        End If
    End Sub


    Private Sub txt_Lacres_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lacres.GotFocus
        ComFocus(Me, txt_Lacres, "Número dos Lacres.")
    End Sub

    Private Sub txt_Lacres_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lacres.LostFocus
        SemFocus(Me, txt_Lacres)
    End Sub

    ''' <summary>
    ''' Copies the seal numbers into the observations field when the seal field is validated.
    ''' </summary>
    Private Sub txt_Lacres_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Lacres.Validating
        ' Colocando aqui tb para aproveitar Validating
        Try
            If Trim(Me.txt_Lacres.Text) = Variaveis.txt_DescCampo Then Exit Sub
            ' Empty observations take the seal text as they are. Otherwise it goes on a new line,
            ' so OBS "A" with seals "L1" becomes "A" CRLF "L1".
            If Trim(txt_OBS.Text) = "" Then
                txt_OBS.Text = txt_Lacres.Text
            Else
                txt_OBS.Text = txt_OBS.Text & vbCrLf & txt_Lacres.Text
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub txt_Local_Embarque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Local_Embarque.GotFocus
        ComFocus(Me, txt_Local_Embarque, "Local do Embarque.")
    End Sub

    Private Sub txt_Local_Embarque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Local_Embarque.KeyPress
        ' Funcoes.Letras filters each typed character before it reaches the text box.
        e.KeyChar = Funcoes.Letras(e.KeyChar)
    End Sub

    Private Sub txt_Local_Embarque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Local_Embarque.LostFocus
        SemFocus(Me, txt_Local_Embarque)
    End Sub

    Private Sub txt_UF_Embarque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UF_Embarque.GotFocus
        ComFocus(Me, txt_UF_Embarque, "UF do Embarque.")
    End Sub

    Private Sub txt_UF_Embarque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UF_Embarque.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar)
    End Sub

    Private Sub txt_UF_Embarque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UF_Embarque.LostFocus
        SemFocus(Me, txt_UF_Embarque)
    End Sub

    ''' <summary>
    ''' Resolves the embarkation UF to its state name, and cancels validation when the UF is
    ''' unknown.
    ''' </summary>
    Private Sub txt_UF_Embarque_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_UF_Embarque.Validating
        Try
            If txt_UF_Embarque.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' A blank UF clears the label and error and is accepted.
            If Trim(txt_UF_Embarque.Text) <> "" Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim SQL As String
                Dim niCad As Recordset = Rst
                niCad.ActiveConnection = ConexaoBd.CnBanco
                niCad.CursorLocation = CursorLocationEnum.adUseClient

                ' Single quotes in the input are doubled before going into the literal, so O'X is
                ' sent as O''X.
                SQL = "SELECT DS_ESTADO" &
                      " FROM DBO.TBL_ENDERECO_ESTADOS" &
                      " WHERE DS_UF = '" & Replace(txt_UF_Embarque.Text, "'", "''") & "'"
                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, Rst, SQL)
                SQL = String.Empty

                ' An unknown UF shows the error and keeps focus in the field through e.Cancel.
                If niCad.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_UF_Embarque, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_UF_Embarque.Text = niCad.Fields("DS_ESTADO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_UF_Embarque, "", ErrorIconAlignment.MiddleLeft)
                End If
                niCad.Close()
                Rst = Nothing
                niCad = Nothing
            Else
                lbl_UF_Embarque.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_UF_Embarque, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

End Class
