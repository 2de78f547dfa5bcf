' Supports the CTe import form by validating the managerial account and work-site fields and by
' running a date-range query to the Zen integration service. The query path runs from
' ExecutarConsultaFendaNor, which validates the dates and asks the user to confirm, to
' ImportarXmlFendaNor, which parses each returned XML into the form's shared CTe, Nota and
' Documentos state, calls Importar_Dados and Carrega_Grid, and reports the current user's row
' count. A countdown throttles repeat queries: IniciarCronometro disables the query button and
' sets a deadline, AtualizarLabelCronometro renders the time left, and PararCronometro, called
' here on the empty-result and error paths, re-enables the button.
Imports System.Text
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows
Imports System.Collections.Generic
Imports System.Linq
Imports System.Net.NetworkInformation
Imports ADODB
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.Negocios.Integracoes.Zen
Imports Mivorio.Empresarial.Utilitarios.Enumeradores
Imports Newtonsoft.Json
Imports dalroLor._Importar_CTe
Imports Mivorio.Empresarial.Bibliotecas.Constantes

Partial Public Class frm_Importar_CTe
    Inherits System.Windows.Forms.Form

    Private Enum OpcoesDataEntrada
        Data_Entrada_Do_XML
        Data_Atual
        Data_Entrada_Retroativa
    End Enum

    ''' <summary>
    ''' When the code is numeric, looks up the active account for the current company and fills its
    ''' description and, when present, the cost-centre code and description. When the code is not
    ''' numeric, an error is raised only if the settings make the account mandatory and the box is
    ''' blank.
    ''' </summary>
    Private Sub ValidarCampoContaGerencial()
        Try
            If IsNumeric(txt_Conta_Gerencial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."

                Dim stbConsultaContaGerencial As New StringBuilder()

                stbConsultaContaGerencial.AppendLine("SELECT DS_CONTA_GERENCIAL, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO")
                stbConsultaContaGerencial.AppendLine("FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL ")
                stbConsultaContaGerencial.AppendLine($"WHERE CD_CONTA_GERENCIAL = {txt_Conta_Gerencial.Text} AND CD_EMPRESA = {Codigo_Empresa} AND X_ATIVO = 1")

                Dim rsContaGerencial As New ADODB.Recordset
                ' The values 3 and 1 are ADO's static cursor and read-only lock, since the
                ' recordset is only read.
                rsContaGerencial.Open(stbConsultaContaGerencial.ToString, CnBanco, 3, 1)

                If Not rsContaGerencial.EOF Then
                    lbl_Conta_Gerencial.Text = rsContaGerencial.Fields("DS_CONTA_GERENCIAL").Value
                    ' The cost-centre code is copied only when numeric, so a null column leaves
                    ' the existing text untouched.
                    If IsNumeric(rsContaGerencial.Fields("CD_CENTRO_CUSTO").Value) Then
                        txt_Centro_Custo.Text = rsContaGerencial.Fields("CD_CENTRO_CUSTO").Value
                    End If

                    If Not IsDBNull(rsContaGerencial.Fields("DS_CENTRO_CUSTO").Value) Then
                        lbl_Centro_Custo.Text = rsContaGerencial.Fields("DS_CENTRO_CUSTO").Value
                    End If
                End If
                rsContaGerencial.Close()

                ' The check uses the label rather than EOF, so a lookup with no match raises the
                ' error only while the label is still empty.
                If String.IsNullOrEmpty(lbl_Conta_Gerencial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum(a) Conta Gerencial encontrado(a) com este código.", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' If the settings object is Nothing, the null-conditional comparison is not True
                ' and no error is raised; non-blank text such as "abc" also raises no error here.
                If _configuracoesPadraoSistema?.ContaGerencialObrigatoria = True AndAlso String.IsNullOrWhiteSpace(txt_Conta_Gerencial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Código da Conta Gerencial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtObra_GotFocus(sender As Object, e As EventArgs) Handles txtObra.GotFocus
        Call ComFocus(Me, txtObra, "Obra.", 1)
    End Sub

    Private Sub txtObra_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObra.KeyDown
        ' The configured search key opens the same lookup as the work-site button.
        If e.KeyCode = Cd_Campo_Pesq Then
            btnObra_Click(sender, e)
        End If
    End Sub

    Private Sub txtObra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtObra.KeyPress
        ' Each keystroke is swapped for the character whose code Numeros returns for the typed
        ' code, so the filtering rule lives entirely in Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtObra_LostFocus(sender As Object, e As EventArgs) Handles txtObra.LostFocus
        Call SemFocus(Me, txtObra, 1)
    End Sub

    Private Sub txtObra_Validating(sender As Object, e As CancelEventArgs) Handles txtObra.Validating
        Try
            If txtObra.Text = txt_DescCampo Then Exit Sub 'Se o campo não teve o valor alterado, então não há necessidade de processar esta rotina.

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."

            BuscaNomePesquisaSecundaria(txtObra.Text, "TBL_OBRAS", lblObra, txtObra, "DS_OBRA", "CD_OBRA", "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) 'Envia o erro para a rotina Trata_Erros.
        End Try
    End Sub

    Private Sub ExecutarConsultaFendaNor()
        Try
            If Not ValidarCamposConsultaZen() Then
                Exit Sub
            End If

            ' CDate cannot fail here because ValidarCamposConsultaZen has already checked both
            ' texts with IsDate.
            Dim dataInicio = CDate(txt_dataInicialZen.Text)
            Dim dataFim = CDate(txt_dataFinalZen.Text)

            ' A start on the 15th and an end on the 16th of the next month exceeds AddMonths(1)
            ' and prompts the warning, while an end on the 15th does not; an end before the start
            ' is not rejected.
            If dataFim > dataInicio.AddMonths(1) Then
                If MsgBox("O intervalo entre as datas é maior que 1 mês. A consulta pode demorar. Deseja continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Aviso de Performance") <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If

            Dim result As MsgBoxResult = MsgBox("Deseja Realizar uma Pesquisa?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title)
            If result = MsgBoxResult.Yes Then
                ' The throttle starts before the import, so the button stays locked while the
                ' service is called.
                IniciarCronometro()
                ImportarXmlFendaNor(dataInicio, dataFim)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function ValidarCamposConsultaZen() As Boolean
        ' Old error icons are cleared first, and the checks stop at the first bad field, so at
        ' most one icon shows at a time.
        Provider_Erro(frm_Principal.ErrorProvider, txt_dataInicialZen, String.Empty, ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txt_dataFinalZen, String.Empty, ErrorIconAlignment.MiddleLeft)

        If Not IsDate(txt_dataInicialZen.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_dataInicialZen, "A data inicial deve ser preenchida e válida.", ErrorIconAlignment.MiddleLeft)
            Return False
        End If

        If Not IsDate(txt_dataFinalZen.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_dataFinalZen, "A data final deve ser preenchida e válida.", ErrorIconAlignment.MiddleLeft)
            Return False
        End If

        Return True
    End Function

    Private Sub ImportarXmlFendaNor(dataInicial As DateTime, dataFinal As DateTime)
        Try
            Call Loading_Inicia(False)

            Dim xmls = _integracaoZenServico.RetornarListaRegistrosZen(dataInicial, dataFinal, VelmeZa.Utils.Enums.DocFiscais.CTe)

            ' Only a Nothing result takes this branch; an empty list reaches Importar_Dados with
            ' empty collections.
            If xmls Is Nothing Then
                MsgBox("Não Foram Identificados Conhecimentos de Transportes!", MsgBoxStyle.Information, My.Application.Info.Title)
                PararCronometro()
                Call Loading_Fim(False)
                txt_dataInicialZen.Focus()
                Exit Sub
            End If

            ' A fresh parser and fresh lists are built on each run, so results from an earlier
            ' query are dropped.
            CTe = New dalroLor._Importar_CTe.Importar_CTe
            Nota = New List(Of dalroLor._Importar_CTe.nCTe)
            Documentos = New List(Of dalroLor._Importar_CTe.nDocumentos)

            For Each document In xmls
                CTe.Ler_Xml(XDocument.Parse(document))

                ' An XML that yields no CTe is skipped without a message.
                If CTe.CTe IsNot Nothing Then
                    Nota.Add(CTe.CTe)
                    Documentos = CTe.Documentos_Lista
                End If
            Next

            Call Importar_Dados()

            Call Carrega_Grid()

            Dim rsQuantidade As New ADODB.Recordset
            rsQuantidade.ActiveConnection = CnBanco
            rsQuantidade.CursorLocation = CursorLocationEnum.adUseClient

            ' The count shown comes from the current user's rows in TMP_CTE_IMPORTAR, not from the
            ' number of parsed XMLs.
            Dim stbSQL As String = $"SELECT COUNT(*) AS QUANTIDADE  FROM DBO.TMP_CTE_IMPORTAR WHERE (CD_USUARIO = {Codigo_Usuario})"
            rsQuantidade.Open(stbSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            stbSQL = String.Empty

            Call Loading_Fim(False)

            Dim registroImportado As Integer = rsQuantidade.Fields("QUANTIDADE").Value
            rsQuantidade.Close()
            MsgBox($"Quantidade de notas carregadas: {registroImportado}.", MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception
            ' A service exception carrying this text is treated as an empty result rather than as
            ' an error.
            If ex.Message.Contains("Não foi encontrado registros.") Then
                MsgBox("Não Foram Identificados Conhecimentos de Transportes!", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            End If
            ' On every failure the throttle is released, so the user can retry at once.
            PararCronometro()
            Call Loading_Fim(False)
            txt_dataInicialZen.Focus()
        End Try
    End Sub

    Private Sub IniciarCronometro()
        timerPesquisaZen.Start()

        ' A wait that is already running keeps its original deadline, so a second call does not
        ' extend it.
        If Not _isTempoEsperaPesquisaZen Then
            _tempoRestantePesquisaZen = DateTime.Now.AddMinutes(_tempoFixoPesquisaZen)
        End If

        _isTempoEsperaPesquisaZen = True

        LblTimerZen.ForeColor = Color.Red

        btnConsultaCTeZen.Enabled = False
        AtualizarLabelCronometro()
    End Sub

    Private Sub PararCronometro()
        timerPesquisaZen.Stop()

        _isTempoEsperaPesquisaZen = False
        ' The deadline is reset to the full wait, so the next start counts down the whole period.
        _tempoRestantePesquisaZen = DateTime.Now.AddMinutes(_tempoFixoPesquisaZen)

        btnConsultaCTeZen.Enabled = True
        LblTimerZen.ForeColor = Color.Green
        LblTimerZen.Text = "Liberado!"
    End Sub

    Private Sub AtualizarLabelCronometro()
        ' Once the deadline passes, the clamp below makes the label read zero instead of a
        ' negative time.
        Dim tempoRestante = _tempoRestantePesquisaZen - DateTime.Now

        'CORREÇÃO: Garante que o tempo restante não seja negativo
        If tempoRestante.TotalSeconds < 0 Then
            tempoRestante = TimeSpan.Zero
        End If

        ' Only the minutes, seconds and milliseconds components are shown; with 2 min 5.3 s left
        ' the label reads 02:05:300, since D2 pads but does not truncate.
        Dim minutos As Int32 = tempoRestante.Minutes
        Dim segundos As Int32 = tempoRestante.Seconds
        Dim milisegundos As Integer = tempoRestante.Milliseconds

        LblTimerZen.Text = $"Tempo Restante: {minutos:D2}:{segundos:D2}:{milisegundos:D2}"
    End Sub

End Class
