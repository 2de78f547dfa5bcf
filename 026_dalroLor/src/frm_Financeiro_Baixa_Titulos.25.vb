' Handles the group box that changes the situation of the receivable titles checked in
' dgv_Contas_AReceber, plus a carteira search for the installment field. The user enters a date, a
' situation code and, when that situation requires it, an incoming checking account. Each
' situation lookup queries TBL_FINANCEIRO_SITUACAO_TITULO by code and company.
' AtualizarSituacaoTitulos then validates, asks for confirmation, decides once whether cheques
' produce transfers, and sends each checked row to a SituacaoTitulo service object before
' reloading the grid. The validation methods share state through frm_Principal.ErrorProvider:
' errors set earlier, for example by the Validating handler, are read back later and block the
' update until they are cleared.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.UI.Relatorios
Imports DataHelper.DataGridViewSummary

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only while ValidarCamposGrupoAtualizarSituacaoTitulo is true. A numeric code that
    ''' matches no situation sets an error and cancels, so focus stays in the box. A non-numeric
    ''' code clears the label and sets an error but does not cancel, so focus can still leave.
    ''' </summary>
    Private Sub txtSituacao_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtSituacao.Validating

        If Me.ValidarCamposGrupoAtualizarSituacaoTitulo Then

            If IsNumeric(txtSituacao.Text) Then

                'Se Encontrou EXIBE
                lblSituacao.Text = ObterDescricaoSituacaoTitulo()

                'Se Não Encontrou Exibe MENSAGEM DE ERRO
                If String.IsNullOrEmpty(lblSituacao.Text) Then

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider,txtSituacao,"Nenhuma Situação Encontrada com este Código.",ErrorIconAlignment.MiddleLeft)

                    txtSituacao.SelectAll()

                    e.Cancel = True
                Else

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtSituacao, "", ErrorIconAlignment.MiddleLeft)

                End If

            Else

                lblSituacao.Text = ""

                Procedures.Provider_Erro(frm_Principal.ErrorProvider,txtSituacao,"Código da Situação é Obrigatório.",ErrorIconAlignment.MiddleLeft)
            End If

            ' Re-evaluates whether the account field is needed every time the situation is
            ' validated, so changing the code also enables or clears that field.
            ControlarCampoContaCorrenteEntrada()

            ' Keeps tab order consistent with the field's new state: if the button is active while
            ' the account field became enabled, focus goes to the account field; if the account
            ' field is active but now disabled, focus goes to the button.
            Select Case Me.ActiveControl.Name
                Case "cmdAtualizarSituacaoTitulos"
                    If txtContaCorrenteEntrada.Enabled Then
                        txtContaCorrenteEntrada.Focus()
                    End If
                Case "txtContaCorrenteEntrada"
                    If Not txtContaCorrenteEntrada.Enabled Then
                        Me.cmdAtualizarSituacaoTitulos.Focus()
                    End If
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Performs the update of every checked row, then reloads the grid through Contas_AReceber. Any
    ''' exception stops the loop at the failing row: calls for earlier rows have already been made,
    ''' and the grid is not reloaded.
    ''' </summary>
    Private Sub AtualizarSituacaoTitulos()

        Dim Transferencia As Boolean

        Dim situacaoTitulo As SituacaoTitulo

        Dim dgvRows As IEnumerable(Of DataGridViewRow)

        Try

            ' The validator shows its own messages or error icons, so a failure simply returns
            ' here.
            If Not ValidarDadosInformadosSituacaoTitulos() Then
                Return

            End If

            ' DefaultButton2 makes "No" the default, so pressing Enter does not confirm.
            If MsgBox("Confirma Atualizar Situação dos Títulos Selecionados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Return

            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Situação dos Títulos."
            ' Lets the status text repaint before the database work blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            ' Commits a checkbox edit still in progress so the X_BAIXAR value just clicked is seen
            ' by the row query below.
            dgv_Contas_AReceber.EndEdit()
            Ds_Contas_AReceber.Tables(0).GetChanges()

            ' Decided once before the loop, so the user is asked at most one question that covers
            ' all selected cheques.
            Transferencia = IsGerarTransferenciaCheques()

            'CRIA O OBJETO SERVICO SITUACAO TITULO
            situacaoTitulo = New SituacaoTitulo(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario, txtDataAtualizacaoSituacao.Text, ToInteger(txtSituacao.Text, 0), ToInteger(txtContaCorrenteEntrada.Text, 0))

            'VARRE TODAS LINHAS SELECIONADA PARA ATUALIZAÇÃO
            dgvRows = From Linha As DataGridViewRow In dgv_Contas_AReceber.Rows Where BooleanValue(Linha.Cells("X_BAIXAR"), False) Select Linha

            ' The LINQ query is evaluated here. BooleanValue treats a missing or null X_BAIXAR as
            ' unchecked, so those rows are skipped.
            For Each Linha In dgvRows

                ' Cheque rows go through AtualizarCheque with the transfer flag and a two-item
                ' list, account code text then date text, in that order. Other rows are updated by
                ' launch code and installment number.
                If BooleanValue(Linha.Cells("_X_CHEQUE"), False) Then

                    Dim contaCorrente As New List(Of String)
                    contaCorrente.Add(txtContaCorrenteEntrada.Text)
                    contaCorrente.Add(txtDataAtualizacaoSituacao.Text)

                    situacaoTitulo.AtualizarCheque(CInt(Linha.Cells("_CD_LANCAMENTO").Value), Transferencia, contaCorrente)
                Else
                    situacaoTitulo.AtualizarTitulo(CInt(Linha.Cells("_CD_LANCAMENTO").Value), CInt(Linha.Cells("NR_PARCELA").Value))
                End If

            Next

            MsgBox("Atualização Realizada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            Contas_AReceber()

        Catch ex As Exception
            Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' When the account is not required, only the specific "required" error is removed, so other
    ''' errors on that field remain. The field and its label are also blanked and disabled. When the
    ''' account is required, the field is enabled and keeps its current value.
    ''' </summary>
    Private Sub ControlarCampoContaCorrenteEntrada()

        If Not IsContaCorrenteEntradaObrigatoria() Then

            If frm_Principal.ErrorProvider.GetError(txtContaCorrenteEntrada) = "Código da Conta Corrente de Entrada é Obrigatório Quando a Situação Gera Transferência." Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteEntrada, "", ErrorIconAlignment.MiddleLeft)

            End If

            txtContaCorrenteEntrada.Enabled = False
            btnContaCorrenteEntrada.Enabled = False
            txtContaCorrenteEntrada.Text = ""
            lblContaCorrenteEntrada.Text = ""
        Else
            txtContaCorrenteEntrada.Enabled = True
            btnContaCorrenteEntrada.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Opening fills the date from the server and keeps the account disabled until a situation
    ''' requires it. Closing blanks every field and clears all three error icons, so the next
    ''' opening starts clean.
    ''' </summary>
    Private Sub ControlarExibicaoGrupoAtualizarSituacaoTitulos(ByVal ExibirGrupoSituacao As Boolean)

        If ExibirGrupoSituacao Then

            txtDataAtualizacaoSituacao.Text = Funcoes.Busca_DataHora_Servidor(1)
            txtContaCorrenteEntrada.Enabled = False
            btnContaCorrenteEntrada.Enabled = False
            grbAtualizarSituacaoTitulos.Visible = True

            txtDataAtualizacaoSituacao.Focus()
            txtDataAtualizacaoSituacao.SelectAll()
        Else

            grbAtualizarSituacaoTitulos.Visible = False
            txtDataAtualizacaoSituacao.Text = ""
            txtSituacao.Text = ""
            lblSituacao.Text = ""
            txtContaCorrenteEntrada.Text = ""
            lblContaCorrenteEntrada.Text = ""

            Procedures.Provider_Erro(frm_Principal.ErrorProvider,txtDataAtualizacaoSituacao,"",ErrorIconAlignment.MiddleLeft)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider,txtSituacao,"",ErrorIconAlignment.MiddleLeft)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider,txtContaCorrenteEntrada,"",ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

    ''' <summary>
    ''' Requires a numeric code, a situation flagged to generate a transfer, and a type other than
    ''' PROTESTADO. For example, a situation with X_GERAR_TRANSFERENCIA true and type PROTESTADO
    ''' returns False, so the account stays disabled.
    ''' </summary>
    Private Function IsContaCorrenteEntradaObrigatoria() As Boolean

        If IsNumeric(txtSituacao.Text) Then

            'RETORNA 1 QUANDO GERA TRANSFERENCIA
            Return Me.IsSituacaoGeraTransferencia() AndAlso ObterTipoSituacaoTitulo() <> TipoSituacaoTitulo.PROTESTADO

        Else
            Return False

        End If

    End Function

    ''' <summary>
    ''' Returns True only when the situation generates transfers and at least one checked row is a
    ''' cheque. The company and branch configuration then decides: Solicitar asks the user, Sempre
    ''' returns True, and any other value returns False.
    ''' </summary>
    Private Function IsGerarTransferenciaCheques() As Boolean
        Dim totalLinhasSelecionadaCheque As Integer

        If Me.IsSituacaoGeraTransferencia() Then

            ' DBNull in either column counts as False. Otherwise the cell values are used directly
            ' as the Boolean conditions.
            Dim dgvRows = From Linha As DataGridViewRow In dgv_Contas_AReceber.Rows Where If(IsDBNull(Linha.Cells("X_BAIXAR").Value), False, Linha.Cells("X_BAIXAR").Value) AndAlso If(IsDBNull(Linha.Cells("_X_CHEQUE").Value), False, Linha.Cells("_X_CHEQUE").Value) Select Linha

            totalLinhasSelecionadaCheque = dgvRows.Count()

            If totalLinhasSelecionadaCheque > 0 Then

                Select Case ObterMetodoGerarTransferenciaBaixaCheque()
                    Case MetodoGerarTransferenciaBaixaCheque.Solicitar

                        ' Used for all three plural slots. With 3 cheques the text reads "os
                        ' Cheques Selecionados"; with 1 it reads "o Cheque Selecionado".
                        Dim plural As String = IIf(totalLinhasSelecionadaCheque > 1, "s", "")

                        Return MsgBox(String.Format("Confirma a Geração de Tranferência entre Contas Correntes para o{0} Cheque{1} Selecionado{2}?", plural, plural, plural), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes

                    Case MetodoGerarTransferenciaBaixaCheque.Sempre

                        Return True

                    Case Else

                        Return False

                End Select
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' A non-numeric code short-circuits to False without querying the database.
    ''' </summary>
    Private Function IsSituacaoGeraTransferencia() As Boolean
        If IsNumeric(txtSituacao.Text) Then
            Return retornarValorConsulta(Of Boolean)(String.Format("SELECT X_GERAR_TRANSFERENCIA FROM TBL_FINANCEIRO_SITUACAO_TITULO WHERE CD_SITUACAO_TITULO = {0} AND CD_EMPRESA = {1}", txtSituacao.Text, Variaveis.Codigo_Empresa), False, False)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Callers treat the empty string returned for an unmatched code as "situation not found".
    ''' </summary>
    Private Function ObterDescricaoSituacaoTitulo() As String

        Return retornarValorConsulta(Of String)(String.Format("SELECT DS_SITUACAO_TITULO FROM dbo.TBL_FINANCEIRO_SITUACAO_TITULO WHERE CD_SITUACAO_TITULO = {0} AND CD_EMPRESA = {1}", txtSituacao.Text, Variaveis.Codigo_Empresa), "", False)

    End Function

    ''' <summary>
    ''' Solicitar is passed as the fallback value, in the same position where the other lookups pass
    ''' False or an empty string.
    ''' </summary>
    Private Function ObterMetodoGerarTransferenciaBaixaCheque() As MetodoGerarTransferenciaBaixaCheque

        Return retornarValorConsulta(Of MetodoGerarTransferenciaBaixaCheque)(String.Format("SELECT NR_METODO_GERAR_TRANSFERENCIA_BAIXA_CHEQUE FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}", Codigo_Empresa, Codigo_Filial), MetodoGerarTransferenciaBaixaCheque.Solicitar, False)

    End Function

    Private Function ObterTipoSituacaoTitulo() As TipoSituacaoTitulo

        Return retornarValorConsulta(Of TipoSituacaoTitulo)(String.Format("SELECT NR_TIPO_SITUACAO FROM TBL_FINANCEIRO_SITUACAO_TITULO WHERE CD_SITUACAO_TITULO = {0} AND CD_EMPRESA = {1}", txtSituacao.Text, Variaveis.Codigo_Empresa), Nothing, False)

    End Function

    ''' <summary>
    ''' frm_Nome tells the shared search form which field to fill; here it is the form name plus
    ''' "ContaCorrenteEntrada".
    ''' </summary>
    Private Sub PesquisarContaCorrenteEntrada()

        Variaveis.frm_Nome = String.Format("{0}ContaCorrenteEntrada", Me.Name)

        Procedures.Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

    End Sub

    Private Sub PesquisarSituacaoTitulo()

        Variaveis.frm_Nome = String.Format("{0}SituacaoTitulo", Me.Name)

        ' After a situation is picked, the account field's state is recomputed and focus moves to
        ' the next field that can be edited.
        Procedures.Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frmPesquisaSituacaoTitulos", False, False)

        'SE SELECIONOU SITUACAO
        If SelecionouRegistroPesquisa Then

            ControlarCampoContaCorrenteEntrada()

            If txtContaCorrenteEntrada.Enabled Then
                txtContaCorrenteEntrada.Focus()
            Else
                cmdAtualizarSituacaoTitulos.Focus()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Each of the first three checks only sets errors and never clears them. The ErrorProvider is
    ''' then read for all three fields, so an error left by the Validating handler also blocks the
    ''' update.
    ''' </summary>
    Private Function ValidarDadosInformadosSituacaoTitulos() As Boolean

        Dim dgvRows As IEnumerable(Of DataGridViewRow)

        'VALIDA SE TEM DATA
        If Not IsDate(txtDataAtualizacaoSituacao.Text) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtDataAtualizacaoSituacao, "Data de Atualização da Situação é Obrigatória.", ErrorIconAlignment.MiddleLeft)
        End If

        'VALIDA SE TEM SITUACAO INFORMADO
        If Not IsNumeric(txtSituacao.Text) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider,txtSituacao,"Código da Situação é Obrigatório.",ErrorIconAlignment.MiddleLeft)
        End If

        'VALIDAR CONTA CORRENTE ENTRADA QUANDO A SITUAÇÃO GERA TRANSFERÊNCIA
        If Me.IsContaCorrenteEntradaObrigatoria() AndAlso Not IsNumeric(txtContaCorrenteEntrada.Text) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider,txtContaCorrenteEntrada,"Código da Conta Corrente de Entrada é Obrigatório Quando a Situação Gera Transferência.",ErrorIconAlignment.MiddleLeft)
        End If

        If Not String.IsNullOrEmpty(frm_Principal.ErrorProvider.GetError(txtDataAtualizacaoSituacao)) OrElse Not String.IsNullOrEmpty(frm_Principal.ErrorProvider.GetError(txtSituacao)) OrElse Not String.IsNullOrEmpty(frm_Principal.ErrorProvider.GetError(txtContaCorrenteEntrada)) Then
            Return False

        Else

            dgvRows = From Linha As DataGridViewRow In dgv_Contas_AReceber.Rows Where BooleanValue(Linha.Cells("X_BAIXAR"), False) Select Linha

            ' At least one checked row is required. The situation type then restricts which rows
            ' are allowed: Descontado rejects rows already marked "D", and PROTESTADO rejects rows
            ' not marked "D". For example, checked rows "D" and "A" with a PROTESTADO situation
            ' are refused.
            If dgvRows.Count() > 0 Then


                'VALIDAR SE TODOS OS TITULOS SELECIONADO ESTAO DE ACORDO COM O GRUPO DE SITUACAO INFORMADO, SE NAO EXIBE UMA MENSAGEM DE ERRO
                Select Case ObterTipoSituacaoTitulo()
                    Case TipoSituacaoTitulo.Descontado
                        If (From Linha In dgvRows Where Linha.Cells("DS_SITUACAO").Value.ToString() = "D" Select Linha).Count() > 0 Then
                            MsgBox("Foram selecionados títulos já descontados, Operação não Executada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Return False
                        End If
                    Case TipoSituacaoTitulo.PROTESTADO
                        If (From Linha In dgvRows Where Linha.Cells("DS_SITUACAO").Value.ToString() <> "D" Select Linha).Count() > 0 Then
                            MsgBox("Foram selecionados títulos que não foram descontados, Operação não Executada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Return False
                        End If
                    Case Else
                        'Não Faz Nada.
                End Select

            Else

                MsgBox("Nenhum Título Selecionado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False

            End If

        End If
        Return True

    End Function

    ''' <summary>
    ''' Replaces an invalid date with the server date and re-checks the situation and account codes
    ''' against the database, blanking any code that is not found. It then clears the situation and
    ''' account errors. The date error is cleared only when the date was replaced.
    ''' </summary>
    Private Sub RemoverErrosGrupoAtualizarSituacaoTitulos()

        If Not IsDate(txtDataAtualizacaoSituacao.Text) Then

            txtDataAtualizacaoSituacao.Text = Funcoes.Busca_DataHora_Servidor(1)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider,txtDataAtualizacaoSituacao,"",ErrorIconAlignment.MiddleLeft)

        End If

        If IsNumeric(txtSituacao.Text) Then

            lblSituacao.Text = ObterDescricaoSituacaoTitulo()

            If String.IsNullOrEmpty(lblSituacao.Text) Then
                txtSituacao.Text = ""
            End If
        Else
            txtSituacao.Text = ""
            lblSituacao.Text = ""
        End If

        Procedures.Provider_Erro(frm_Principal.ErrorProvider,txtSituacao,"",ErrorIconAlignment.MiddleLeft)

        If IsNumeric(txtContaCorrenteEntrada.Text) Then

            lblContaCorrenteEntrada.Text = Funcoes.ObterDescricaoContaCorrente(CInt(txtContaCorrenteEntrada.Text))

            If String.IsNullOrEmpty(lblContaCorrenteEntrada.Text) Then
                txtContaCorrenteEntrada.Text = ""
            End If

        Else
            txtContaCorrenteEntrada.Text = ""
            lblContaCorrenteEntrada.Text = ""
        End If

        Procedures.Provider_Erro(frm_Principal.ErrorProvider,txtContaCorrenteEntrada,"",ErrorIconAlignment.MiddleLeft)

    End Sub

    ''' <summary>
    ''' The search form identifies the target field through frm_Nome, built from the form name plus
    ''' "_CarteiraParcela".
    ''' </summary>
    Private Sub btnCarteiraParcela_Click(sender As Object, e As EventArgs) Handles btnCarteiraParcela.Click
        Try

            Variaveis.frm_Nome = Me.Name & "_CarteiraParcela"
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCarteiraParcela_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCarteiraParcela.KeyDown
        Try

            ' The key configured in Variaveis.Cd_Campo_Pesq opens the same search as clicking the
            ' button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btnCarteiraParcela_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
