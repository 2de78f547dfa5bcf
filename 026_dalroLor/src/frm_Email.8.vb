Imports ADODB
Imports System.IO
Imports System.Net.Mail
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports System.Data.SqlClient

Partial Public Class frm_Email
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Rementente As System.Windows.Forms.TextBox

#Region " Declarações "

    Private listaEnderecosArquivos As List(Of String)
    Public ConfirmouTransmissao As Boolean

    ''' <summary>
    ''' Armazena os endereços físicos dos arquivos que foram anexados.
    ''' </summary>
    ''' <remarks>
    ''' Caso o usuário exclua alguma das linhas do listbox dos arquivos anexados a lista será atualizada *apenas quando
    ''' o usuário clicar no botão enviar*. Ao cancelar ou fechar, todos os arquivos existentes nesta lista
    ''' serão excluídos.
    ''' </remarks>
    Private _arquivosAnexados As List(Of String)
    Private _financeiroRepositorio As FinanceiroRepositorio

#End Region

    Private Sub GerarDanfeOutrasNotas(ByVal Cod_Lancamento_NF As String)
        'Chama a função que gera os dados para o relatório.
        GerarDadosDanfeOutrasNotas(Cod_Lancamento_NF, True)

        'Obtém a condição do Report para que apareça a mesma nota impressa no document. Aux.
        Ds_Formula_Relatorio = "({TMP_NFE_DANFE.CD_LANCAMENTO} = " & Cod_Lancamento_NF &
                                                ") And ({TMP_NFE_DANFE.CD_USUARIO} = " & Codigo_Usuario & ")"

        '-> Coloca o parâmetro da orientação do relatório como retrato
        Imp_Estilo = 1

        '-> Centraliza o rel
        Centra_Relatorio("rel_DanfeRetrato_Agrupada.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", New Opcoes_Relatorio(False, False, False, True, False), "", 0)

        ' This needs a selected row in the notes grid of frm_Outras_Notas_Dinamico.
        AdicionarAnexoDanfeOutrasNotas(frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value)

    End Sub

    Private Sub AnexarBoletoCarteiraFaturamentoDinamico(ByVal codigoLancamento As Integer)
        ' The account is looked up with the Faturacao origin, so it is the billing account of the
        ' entry, not of another payment origin.
        Dim codigoCarteira As Integer = _financeiroRepositorio.ObterCarteiraLancamento(codigoLancamento, OrigemPagamento.Faturacao).Codigo

        If listaEnderecosArquivos.Count = 0 Then Exit Sub

        ' The part of the file name from its last "-" onward is searched for the billing account
        ' code. For example, with "boleto-3.pdf" and account 3, the text "-3.pdf" contains "3", so
        ' that file is chosen.
        Dim arquivoComCarteiraCerto As String = listaEnderecosArquivos.Find(Function(arquivo) arquivo.Substring(arquivo.LastIndexOf("-")).Contains(codigoCarteira))

        ' Find returns Nothing when no file matches. In VB, Nothing compared with "" counts as
        ' equal, so nothing is added in that case.
        If arquivoComCarteiraCerto <> "" Then
            lst_Anexos.Items.Add(arquivoComCarteiraCerto)
        End If

    End Sub


    Private contaEmailsEnviados As Integer
    Private contaEmailsComErro As Integer

    ''' <summary>
    ''' Função que chama todos os métodos da classe para envio de Emails. [MÉTODO PERMANECE AQUI!]
    ''' </summary>
    ''' <remarks>
    ''' [A chamada desta função não deve mais ser realizada]
    ''' </remarks>
    Private Sub btn_Enviar_Click(sender As Object, e As EventArgs) Handles btn_Enviar.Click

        ' The counters start from zero on every click, so they count only the current send.
        contaEmailsEnviados = 0
        contaEmailsComErro = 0

        ' The confirmation flag is set before sending, so it reflects the grouped-billing setting
        ' whatever the send result.
        ConfirmouTransmissao = TransmissaoFaturamentoAgrupado

        Executar_Envio_Email()

        If frm_Chamou = "frm_Financeiro_Boletos_Impressao_Coletiva_Boletos" Then
            X_Envio_Coletivo_Boleto = True
        End If

    End Sub

    Private Sub ExcluirArquivosAnexados()
        ' Only list items not recorded in _arquivosAnexados are deleted. Items are compared by
        ' their text, so a path recorded there is kept on disk.
        Dim arquivosTemporarios = lst_Anexos.Items.Cast(Of Object)().Where(Function(y) Not _arquivosAnexados.Contains(y.ToString())).ToList()

        arquivosTemporarios.ForEach(Sub(x)
                                        If File.Exists(x.ToString()) Then
                                            File.Delete(x.ToString())
                                        End If
                                    End Sub)

    End Sub

    <Obsolete("Este método está obsoleto. Utilize CartaCobrancaService.EnvioCartaCobrancaAutomatico().")>
    Public Function Enviar_Email_Cobranca_Automatica() As Boolean
        Dim retorno As Boolean = False

        Try

            '-> Pega os dados do Usuário
            Get_Email_Usuario()

            '-> Valida alguns campos de email
            ValidaPortaEmail()

            '-> Valida Campos Email
            If Not (ValidaCamposEmail()) Then Exit Function


            '-> Faz a chamada para enviar email
            If Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, txt_Destinatario.Text, True) Then
                retorno = True
            End If

            Return retorno
        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbNewLine &
                             "Natureza Do Evento " &
                             System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Function

    Private Sub ValidaPortaEmail()
        Try

            '-> Verifica se existe uma porta liberada no usuário
            If Nr_Porta <= 0 Then

                '-> Verifica se existe uma porta liberada na configuração
                If Get_Configuracao_Email() = False Then
                    MsgBox("Email do Usuário não está Configurado!" & vbNewLine & "Entre no Cadastro do Usuário para Corrigir.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbNewLine &
                             "Natureza do Evento " &
                             System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Function ValidaCamposEmail() As Boolean
        Dim Retorno As Boolean = True
        Try

            '-> Verifica se o Remetente foi preenchido.
            If Trim(txt_Rementente.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Rementente, "O Email do Remetente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            '-> Verifica se o Destinatário foi preechido
            If Trim(txt_Destinatario.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Destinatario, "O Email do Destinatário é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                ' The recipient box is enabled again so the user can fill in the missing address.
                txt_Destinatario.Enabled = True
            End If

            '-> Verifica se foi preenchido o assunto
            If Trim(txt_Assunto.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Assunto, "O Assunto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Mensagem.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Mensagem, "Os dados da mensagem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            '-> Verifica se o a tela que está chamando a transmissão é o print em pdf dos boletos
            If frm_Chamou <> "frm_Financeiro_Baixa_Titulos_Boletos" Then

                '-> Verifica se algum anexo foi foi inserido
                If lst_Anexos.Items.Count <= 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, lst_Anexos, "O Anexo é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                End If

            End If

            '-> Se houver algum campo com preenchimento incorreto, sai da rotina
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)


                'Garante que a tela esteja visível para exibição dos erros
                If Me.Visible = False Then
                    Me.Visible = True
                End If

                '-> Seta o Foco no Primeiro Erro
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Retorno = False
            End If

            Return Retorno

        Catch Err As System.Exception
            Call Trata_Erros(Err.Message & vbNewLine &
                             "Natureza do Evento " &
                             System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Function
End Class
