' Handlers for the DCe document form: button actions, a print shortcut, a customer-registration
' link, and field validation. Issuing a DCe first makes sure the record is saved, then publishes
' its code in Codigo_Pesquisado before calling DocumentoDce. Cancelling and XML viewing depend on
' the status and access key already stored on the form. The Validating handlers look up the typed
' codes in the _contexto tables and show the results in the matching labels and the shared
' ErrorProvider. Several handlers skip the lookup when the text equals txt_DescCampo, and clear
' txt_DescCampo after a successful lookup.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.Cadastro
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.DCe
Imports Mivorio.Empresarial.Negocios.Faturamento.DCe
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Partial Public Class frm_DCe
    Inherits System.Windows.Forms.Form

#Region "ACOES"

    ''' <summary>
    ''' Issues the DCe for the current record, saving it first when needed. Every exception,
    ''' including a failed CDbl/CLng conversion, goes to Trata_Erros with the method name.
    ''' </summary>
    Private Sub btnDCE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDCe.Click
        Try
            ' A non-numeric lblCod means the record has never been saved. Gravar is tried, and if
            ' lblCod is still not numeric, the save did not produce a code and nothing is issued.
            If Not IsNumeric(lblCod.Text) Then
                Call Gravar()
                If Not IsNumeric(lblCod.Text) Then
                    Exit Sub
                End If
            Else
                'Verifica Alteração mesmo que o botão Editar esteja habilitado
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Edit button with alteration permission means the user may have
                    ' unsaved edits. Only a Yes answer saves and continues; No returns without
                    ' issuing.
                    If btnEditar.Enabled = False Then
                        Select Case MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
                            Case MsgBoxResult.Yes : Call Gravar()
                            Case Else : Exit Sub
                        End Select
                    End If
                End If
            End If

            ' Publishes the saved record's code in the shared Codigo_Pesquisado before
            ' DocumentoDce runs.
            Codigo_Pesquisado = CLng(lblCod.Text)

            ' The total must be positive. For example, a total of 0 stops here with a warning. A
            ' non-numeric total makes CDbl throw, and the Catch handles it.
            If CDbl(edVlTotalDCe.Text) <= 0 Then
                MsgBox("Lançamento Atual Igual a 0 (Zero). Processo não pode ser Realizado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            DocumentoDce()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the DCe only for a saved record whose status is still not sent, after the user
    ''' confirms.
    ''' </summary>
    Private Sub btnCancelaDCe_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelaDCe.Click
        Try

            If Not IsNumeric(lblCod.Text) Then Exit Sub

            ' The status text is converted with CDbl and compared to the enum value. Any other
            ' status returns silently, and non-numeric text throws into the Catch.
            If CDbl(edStatus.Text) <> EStatusNfe.NaoEnviada Then
                'CADASTRADA
                Exit Sub
            End If

            If MsgBox("Deseja Cancelar a DCe?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            DocumentoCancela()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the XML for the current record's access key. The third argument to AbrirXML is True
    ''' only when the stored status is Cancelada.
    ''' </summary>
    Private Sub btnDCeVizualizarXml_Click(sender As System.Object, e As System.EventArgs) Handles btnDCeVizualizarXml.Click
        Try

            ' Without an access key there is no XML to open, so the handler returns quietly.
            If String.IsNullOrWhiteSpace(txtChaveDce.Text) Then
                Exit Sub
            End If

            If _statusDce = EStatusNfe.Cancelada Then
                'CanceladaEnviado - Esta Permitido Imprimir Não foi enviado ao SEFAZ
                _dceComunicacaoServico.AbrirXML(CInt(lblCod.Text), txtChaveDce.Text, True)
            Else
                'Enviado ao Sefaz e Autorizada o Uso
                _dceComunicacaoServico.AbrirXML(CInt(lblCod.Text), txtChaveDce.Text, False)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

#Region "BOTOES"

    'O botão imprimir do formulário utiliza a mesma tecla de imprimir que a ficha, então se deve acessar a mesma função que chama na barra de ferramentas.
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Try
            ' Simulates the configured print key so the same toolbar action runs. The braces make
            ' SendKeys treat the looked-up text as a named key, not as literal characters.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "LINKS"


    'Chamar Cadastro de Clientes direto do Docto
    Private Sub lkbCliente_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Cliente.LinkClicked
        ' These shared values are set before Get_Tela_Padrao(0) is called.
        Variaveis.frm_Nome = "CHAMOU_CADASTRO" 'Nome grande para não confundir com outros nomes de Formulários
        Variaveis.frm_Chamou = Me.Name
        ' The customer code is copied only when numeric. Otherwise Codigo_Pesquisado keeps
        ' whatever value it held before.
        If IsNumeric(txtCliente.Text) Then Variaveis.Codigo_Pesquisado = CLng(Me.txtCliente.Text)
        Get_Tela_Padrao(0)
    End Sub

#End Region

#Region "Text_Validating"

    ''' <summary>
    ''' Resolves the customer code to a name. An empty field shows the required error but does not
    ''' set e.Cancel, so focus may still leave.
    ''' </summary>
    Private Sub txtCliente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating
        Try

            If txtCliente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Text equal to txt_DescCampo skips validation entirely.
            If txtCliente.Text = txt_DescCampo Then Exit Sub

            'Se o conteúdo for numérico, procura um registro válido que possua o código informado.
            If IsNumeric(txtCliente.Text) Then
                ' Takes the first entity whose Codigo equals the typed number. Unlike the
                ' transporter check, this one does not look at Ativo.
                Dim _entidade = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Entidade)().
                    FirstOrDefault(Function(x) x.Codigo = CInt(txtCliente.Text))
                If _entidade IsNot Nothing Then
                    txtCliente.Text = _entidade.Codigo.ToString()
                    lblCliente.Text = _entidade.Nome
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtCliente, "", ErrorIconAlignment.MiddleLeft)
                    txt_DescCampo = ""
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtCliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    lblCliente.Text = ""
                    ' Cancelling keeps focus in the field until a valid code is typed.
                    e.Cancel = True
                End If

                'Caso não seja numérico, exibe a tela de pesquisa
            ElseIf txtCliente.Text <> "" Then
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                If Not IsNumeric(txtCliente.Text) Then
                    txtCliente.Text = ""
                    lblCliente.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtCliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lblCliente.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the optional transporter. Empty or non-numeric text just clears the label and
    ''' error, with no search. A numeric code must exist and be active, or focus is held.
    ''' </summary>
    Private Sub txtTransportador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTransportador.Validating
        Try

            If txtTransportador.Text = txt_DescCampo Then Exit Sub

            'Se o conteúdo for numérico, procura um registro válido que possua o código informado.
            If IsNumeric(txtTransportador.Text) Then
                Dim _entidade = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Entidade)().
                    FirstOrDefault(Function(x) x.Codigo = CInt(txtTransportador.Text))

                If _entidade IsNot Nothing Then
                    ' An existing but inactive entity is rejected the same way as a missing one:
                    ' error, cancel, and refocus.
                    If Not _entidade.Ativo Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtTransportador, "Transportador não está ativo", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        txtTransportador.Focus()
                    Else
                        lblTransportador.Text = _entidade.Nome
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtTransportador, "", ErrorIconAlignment.MiddleLeft)
                        txt_DescCampo = ""
                    End If
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtTransportador, "Nenhum Transportador com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    txtTransportador.Focus()
                End If

            Else
                lblTransportador.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txtTransportador, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtDtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDtEmissao.Validating
        Try

            ' An empty date only shows the error. Non-empty text goes to Format_Data, and when
            ' that returns False, e.Cancel keeps focus.
            If txtDtEmissao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtDtEmissao, "A Data de Emissão é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf Trim(txtDtEmissao.Text) <> "" Then
                If Format_Data(txtDtEmissao, txtDtEmissao.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'Realiza validação de tamanho de caracteres
    Private Sub txtOBS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtOBS.Validating
        Try
            ' Text over 5000 characters, for example 5001, shows the error but does not set
            ' e.Cancel. The user can still leave the field.
            If txtOBS.Text.Length > 5000 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtOBS, "O limite de caracteres é 5000.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txtOBS, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the status description by CodigoStatus. A missing status leaves lblStatus unchanged
    ''' and only shows the error.
    ''' </summary>
    Private Sub edStatus_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If IsNumeric(edStatus.Text) Then
                Dim _status = _contexto.BuscarTodosRegistros(Of Status)().
                    FirstOrDefault(Function(x) x.CodigoStatus = CInt(edStatus.Text))

                If _status Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, edStatus, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                Else
                    lblStatus.Text = _status.DescricaoStatus

                    Call Provider_Erro(frm_Principal.ErrorProvider, edStatus, "", ErrorIconAlignment.MiddleLeft)
                    txt_DescCampo = ""
                End If
            Else
                lblStatus.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, edStatus, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric code works as a lookup key only. A found DCe is loaded through Localizar using
    ''' Codigo_Pesquisado. Non-numeric text does nothing.
    ''' </summary>
    Private Sub txtCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        Try

            If txtCodigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txtCodigo.Text) Then

                ' ObterDce returns Nothing when no DCe has this code, and that leads to the
                ' not-found branch.
                Dim _dce As Dce = _faturamentoRepositorio.ObterDce(CInt(txtCodigo.Text))
                If _dce IsNot Nothing Then
                    'Carrega botões e labels com buscados_Registros.
                    Codigo_Pesquisado = _dce.Codigo
                    Localizar()
                    Exit Sub
                Else
                    'Exibe que nenhum registro foi encontrado
                    MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    If txtCodigo.Enabled = True Then
                        txtCodigo.Focus()
                    End If
                    ' After the not-found message, the field is cleared and Novo(0) resets the
                    ' form for a new record.
                    txtCodigo.Text = "" 'Limpa contéudo do campo
                    Call Novo(0) 'Inserir Registro

                    Exit Sub

                End If
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Resolves the series code. A match requires the current filial and empresa, an active series,
    ''' and species "DCE".
    ''' </summary>
    Private Sub txtSerieDCe_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSerieDCe.Validating
        Try
            If txtSerieDCe.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtSerieDCe, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lblSerie.Text = ""
                Exit Sub
            End If

            If txtSerieDCe.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txtSerieDCe.Text) Then
                ' A code that exists only for another filial, or is inactive, or has a different
                ' species, is reported as "Nenhum Registro".
                Dim _serieNota = _contexto.BuscarTodosRegistros(Of SerieNota)().
                    FirstOrDefault(Function(x) x.Codigo = CInt(txtSerieDCe.Text) AndAlso
                    x.CodigoFilial = Codigo_Filial AndAlso
                    x.CodigoEmpresa = Codigo_Empresa AndAlso
                    x.Ativo = True AndAlso
                    x.Especie = "DCE")

                ' On a miss, only the error is shown. e.Cancel is not set, and lblSerie and
                ' lblModelo keep their previous text.
                If _serieNota Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtSerieDCe, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                Else
                    lblSerie.Text = _serieNota.Serie
                    ' lblModelo receives the series' CodigoSintegra, so the model label always
                    ' follows the selected series.
                    lblModelo.Text = _serieNota.CodigoSintegra
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtSerieDCe, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lblSerie.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txtSerieDCe, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
