' Supports a quantity form that runs in one of four modes, chosen by the X_Metro_Cubico,
' X_Metro_Quadrado, X_Metro_Linear and X_Quantidade_Peso flags: cubic, square or linear metres, or
' weight. HabilitarCampos and TituloFormulario test these flags in that order, so when several are
' set the first true flag decides the mode. Those two helpers and AjustarLarguraFormulario only
' read the flags, so the flags must be set before they run. A settings query reads one Boolean for
' the current user, company and branch, and a fixed message covers widths or heights raised to the
' product minimums.
Partial Public Class frm_Calcular_Metros_Cubicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the calculate-quantity flag from the billing settings row that matches the current
    ''' user, company and branch codes in Variaveis.
    ''' </summary>
    Private Function VerificarCampoCalculaQuantidadeMetragem() As Boolean

        Dim Comando As New System.Text.StringBuilder

        Comando.AppendLine("SELECT X_CALCULAR_QUANTIDADE_METRAGEM FROM TBL_NOTAS_FATURAMENTO_CONFIGURACOES ")
        Comando.AppendLine($"WHERE CD_USUARIO = {Variaveis.Codigo_Usuario} AND CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}")

        ' The query text goes to the repository, which returns the single column as a Boolean.
        Return (New Mivorio.Empresarial.Repositorio.RepositorioBase).BuscarPorQuery(Of Boolean)(Comando.ToString)

    End Function

    Private Function MensagemObservacaoInferiorMinimo() As String

        Return "Para Campos de Largura ou Altura com Valores Inferiores aos Mínimos, Foram Atribuídos os Valores Mínimos do Cadastro do Produto"

    End Function

    ''' <summary>
    ''' Controls are only ever disabled here, never re-enabled, so the designer's enabled state is
    ''' the starting point. If no mode flag is set, nothing changes.
    ''' </summary>
    Private Sub HabilitarCampos()

        If X_Metro_Cubico = True Then
            txt_NrAltura.Enabled = False
            lab_NrAltura.Enabled = False
            lbAreaAtendida.Enabled = False
            txt_NrAreaAtendida.Enabled = False
            lbAlturaAreaTotal.Enabled = False
            txtAlturaAreaAtendida.Enabled = False
            lbLarguraAreaTotal.Enabled = False
            txtLarguraAreaAtendida.Enabled = False
            lab_NrDensidade.Enabled = False
            txt_NrDensidade.Enabled = False
            lab_NrCorte.Enabled = False
            txt_NrCorte.Enabled = False
        ElseIf X_Metro_Quadrado = True Then
            txt_NrComprimento.Enabled = False
            lab_NrComprimento.Enabled = False
            txt_NrEspessura.Enabled = False
            lab_NrEspessura.Enabled = False
            txt_NrIndicePeso.Enabled = False
            lab_NrIndicePeso.Enabled = False
            lab_NrDensidade.Enabled = False
            txt_NrDensidade.Enabled = False
            lab_NrCorte.Enabled = False
            txt_NrCorte.Enabled = False

            ' In square-metre mode the area fields follow xRealizarCalculoAreaTotal instead of
            ' always being off. For example, when it is False, all six area labels and boxes are
            ' disabled along with the fields above.
            lbAreaAtendida.Enabled = xRealizarCalculoAreaTotal
            txt_NrAreaAtendida.Enabled = xRealizarCalculoAreaTotal
            lbAlturaAreaTotal.Enabled = xRealizarCalculoAreaTotal
            txtAlturaAreaAtendida.Enabled = xRealizarCalculoAreaTotal
            lbLarguraAreaTotal.Enabled = xRealizarCalculoAreaTotal
            txtLarguraAreaAtendida.Enabled = xRealizarCalculoAreaTotal

        ElseIf X_Metro_Linear = True Then
            txt_NrAltura.Enabled = False
            lab_NrAltura.Enabled = False
            txt_NrIndicePeso.Enabled = False
            lab_NrIndicePeso.Enabled = False
            txt_NrLargura.Enabled = False
            lab_NrLargura.Enabled = False
            txt_NrEspessura.Enabled = False
            lab_NrEspessura.Enabled = False
            lbAreaAtendida.Enabled = False
            txt_NrAreaAtendida.Enabled = False
            lbAlturaAreaTotal.Enabled = False
            txtAlturaAreaAtendida.Enabled = False
            lbLarguraAreaTotal.Enabled = False
            txtLarguraAreaAtendida.Enabled = False
            lab_NrDensidade.Enabled = False
            txt_NrDensidade.Enabled = False
            lab_NrCorte.Enabled = False
            txt_NrCorte.Enabled = False
        ElseIf X_Quantidade_Peso = True Then
            txt_NrAltura.Enabled = False
            lab_NrAltura.Enabled = False
            txt_NrIndicePeso.Enabled = False
            lab_NrIndicePeso.Enabled = False
            lbAreaAtendida.Enabled = False
            txt_NrAreaAtendida.Enabled = False
            lbAlturaAreaTotal.Enabled = False
            txtAlturaAreaAtendida.Enabled = False
            lbLarguraAreaTotal.Enabled = False
            txtLarguraAreaAtendida.Enabled = False
        End If

    End Sub

    Private Sub TituloFormulario()

        If X_Metro_Cubico = True Then
            Text = "Calcular Quantidades - Metros Cúbicos"
        ElseIf X_Metro_Quadrado = True Then
            Text = "Calcular Quantidades - Metros Quadrados"
        ElseIf X_Metro_Linear = True Then
            Text = "Calcular Quantidades - Metros Linear"
        ElseIf X_Quantidade_Peso = True Then
            Text = "Calcular Quantidade - Peso"
        End If

    End Sub

    ''' <summary>
    ''' These are separate If blocks, not ElseIf, but both set the same 500x360 size. Linear and
    ''' weight modes keep the designer size.
    ''' </summary>
    Private Sub AjustarLarguraFormulario()

        If X_Metro_Cubico = True Then
            Size = New System.Drawing.Size(500, 360)
        End If

        If X_Metro_Quadrado = True Then
            Size = New System.Drawing.Size(500, 360)
        End If

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            ' Braces make SendKeys treat the key description as a named key. The exit is sent as
            ' the configured exit keystroke instead of closing the form directly.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch excecao As Exception

            ' The error message is passed on with this handler's name and the form name.
            Trata_Erros(excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
