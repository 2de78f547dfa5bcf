' Validates the fields of the NFS-e import form and opens lookup forms for its code fields. The
' field validators take a CancelEventArgs and set Cancel when a value is wrong, marking the
' control through frm_Principal.ErrorProvider. ValidarDadosParaImportacao reads those marks back
' with Funcoes.Verifica_ErrorProvider, so it also catches errors left by the per-field validators.
' The Pesquisar methods each assign the shared Variaveis.frm_Nome and then call
' Procedures.Centra_Pesquisa with a lookup form.
Imports Mivorio.SuporteOnline
Imports System.ComponentModel
Imports Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseFaturamento

Partial Public Class frm_Importar_NFSe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only numeric codes are looked up; any other text, including an empty box, clears the
    ''' description label and the error mark without cancelling.
    ''' </summary>
    Private Sub ValidarCampoTipoServico(e As System.ComponentModel.CancelEventArgs)
        Try
            If IsNumeric(txt_TipoServico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Serviço."
                ' DoEvents lets the status bar repaint before the blocking database query runs.
                Application.DoEvents()

                ' The code is placed inside quotes in the SQL, so CD_LISTA is compared as text; a
                ' null or empty description is treated as no match.
                Dim sExisteTipoServico As String = Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT DS_SERVICO_LISTA FROM DBO.TBL_SERVICOS_LISTA_SERVICOS WHERE CD_LISTA = '{0}'", txt_TipoServico.Text), "", False)

                If String.IsNullOrEmpty(sExisteTipoServico) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_TipoServico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling signals the calling validation event that the value is invalid,
                    ' and the method exits with the error mark left in place.
                    e.Cancel = True
                    Exit Sub
                Else
                    Me.lbl_TipoServico.Text = sExisteTipoServico
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_TipoServico, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Me.lbl_TipoServico.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_TipoServico, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
        Catch ex As Exception
            ' Exceptions go to TratarErro with this method's name; e.Cancel stays unset, so a
            ' failed query does not block the field.
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub ValidarCampoUnidade(e As System.ComponentModel.CancelEventArgs)
        ' Unlike the service-type query, the {0} placeholder here has no quotes around it.
        Dim sQueryTipoUnidade = "SELECT DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE CD_UNIDADE = {0}"
        ValidarCampoGenerico(txt_Unidade, lbl_Unidade, e, sQueryTipoUnidade, "Unidade", True)
    End Sub

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure; it returns True only when every
    ''' check passes and the user answers Yes.
    ''' </summary>
    Private Function ValidarDadosParaImportacao(notasSelecionadas As List(Of NfseImportacao)) As Boolean
        ' All four fields must be numeric, so an empty or alphabetic value in any one of them,
        ' such as a blank txtServico, rejects the import.
        If Not IsNumeric(txtCarteira.Text) OrElse Not IsNumeric(txtNaturezaEstoque.Text) OrElse
            Not IsNumeric(txtFormaPagamento.Text) OrElse Not IsNumeric(txtServico.Text) Then
            MsgBox("Existem campos obrigatórios (Carteira, Natureza, Forma Pagto, Serviço) que não foram preenchidos. Favor corrigir.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Return False
        End If

        ' A required field that is not numeric gets an error mark. An optional field has its mark
        ' cleared. A required numeric field keeps whatever mark it already has.
        If Me._contaGerencialObrigatorio AndAlso Not IsNumeric(Me.txtContaGerencial.Text) Then
            Me.lblContaGerencial.Text = ""
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txtContaGerencial, "O campo Conta Gerencial é obrigatório.", ErrorIconAlignment.MiddleLeft)
        ElseIf Not Me._contaGerencialObrigatorio Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txtContaGerencial, "", ErrorIconAlignment.MiddleLeft)
        End If

        If Me._centroCustoObrigatorio AndAlso Not IsNumeric(Me.txtCentroCusto.Text) Then
            Me.lblCentroCusto.Text = ""
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txtCentroCusto, "O campo Centro de Custo é obrigatório.", ErrorIconAlignment.MiddleLeft)
        ElseIf Not Me._centroCustoObrigatorio Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txtCentroCusto, "", ErrorIconAlignment.MiddleLeft)
        End If

        ' This check also picks up the marks set just above, so missing required fields are
        ' reported here and focus moves to the first marked control.
        If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem campos com dados inválidos. Favor corrigir os campos marcados em vermelho.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        ' A CodigoCliente of 0 marks a client that is not registered; one such note in the
        ' selection blocks the whole import.
        If notasSelecionadas.Where(Function(n) n.CodigoCliente = 0).Count > 0 Then
            MsgBox("Atenção! Você selecionou uma ou mais notas cujo cliente não está cadastrado (linhas em rosa)." & vbCrLf & vbCrLf &
               "Por favor, desmarque estas notas ou realize o cadastro do cliente (duplo clique) antes de prosseguir.",
               MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Return False
        End If

        ' For example, with 3 notes selected the prompt reads "Confirma a importação da(s) 3 NFS-e
        ' selecionada(s)?", and only Yes returns True.
        Return MsgBox($"Confirma a importação da(s) {notasSelecionadas.Count} NFS-e selecionada(s)?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes
    End Function

    Private Function ValidarModuloNfseHabilitado() As Boolean
        Dim codigoCidade As Long
        ' If TryParse fails, codigoCidade stays 0 and the query runs with CD_CIDADE = 0.
        Long.TryParse(txtCidade.Text, codigoCidade)
        ' Any nonzero module code counts as enabled; a missing row falls back to 0L and therefore
        ' counts as disabled.
        Dim cidadeHabilitada = Funcoes.retornarValorConsulta(Of Long)($"SELECT CD_MODULO_NFSE_IMPORTACAO FROM TBL_ENDERECO_CIDADES WHERE CD_CIDADE = {codigoCidade}", 0L, False) <> 0

        If Not cidadeHabilitada Then
            MsgBox($"Módulo de importação de NFS-e não habilitado para o município {lblCidade.Text}.{vbCrLf}Verifique as configurações do sistema.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Return False
        End If

        Return True
    End Function

    Private Sub ValidarPeriodoDeDatas(txtInicial As TextBox, txtFinal As TextBox, e As CancelEventArgs)
        ' The final date's own format is checked first; the initial date is validated elsewhere
        ' and only read here.
        ValidarCampoData(txtFinal, e)

        ' The order check is skipped when the final date was rejected or when either box does not
        ' hold a date.
        If e.Cancel OrElse Not IsDate(txtInicial.Text) OrElse Not IsDate(txtFinal.Text) Then
            Exit Sub
        End If

        ' For example, an initial 10/05 with a final 01/05 is rejected; equal dates are accepted.
        If CDate(txtFinal.Text) < CDate(txtInicial.Text) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtFinal, "A data final não pode ser menor que a data inicial.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
        Else
            ' Both boxes are cleared because an earlier out-of-order error may remain on either
            ' one.
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtInicial, "", ErrorIconAlignment.MiddleLeft)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtFinal, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub PesquisarCarteira()
        ' frm_PesqPadrao is shared by the carteira, forma de pagamento and obra lookups, and the
        ' suffix on frm_Nome is what tells these callers apart.
        Variaveis.frm_Nome = String.Format("{0}_Carteira", Name)
        Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
    End Sub

    Private Sub PesquisarCidade()
        ' The city, natureza, serviço, conta gerencial and centro de custo lookups use the plain
        ' form name, with no suffix.
        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
    End Sub

    Private Sub PesquisarFormaPagamento()
        Variaveis.frm_Nome = Me.Name & "_FormaPagamento"
        Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
    End Sub

    Private Sub PesquisarNaturezaEstoque()
        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
    End Sub

    Private Sub PesquisarServico()
        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(frm_PesqServicos, "frm_PesqServicos", False, False)
    End Sub

    Private Sub PesquisarSubGrupoServico()
        Try
            ' The sub-group, tipo item and unidade lookups each add their own "_CadastroServico"
            ' suffix to the form name.
            Variaveis.frm_Nome = Me.Name & "_CadastroServicoSubGrupo"
            Procedures.Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub PesquisarTipoServico()
        Try
            Variaveis.frm_Nome = Me.Name & "_CadastroServicoTipoItem"
            ' This lookup passes an empty form-name argument, unlike most of the other lookups.
            Procedures.Centra_Pesquisa(frm_PesqServicos_Lista_Servicos, "", False, False)
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub PesquisarUnidadeServico()
        Try
            Variaveis.frm_Nome = Me.Name & "_CadastroServicoUnidade"
            Procedures.Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade", False, False)
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

    Private Sub PesquisarContaGerencial()
        Try
            Variaveis.frm_Nome = Me.Name
            ' The conta gerencial lookup also passes an empty form-name argument.
            Procedures.Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub PesquisarCentroCusto()
        Try
            Variaveis.frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    Private Sub PesquisarObra()
        Try
            Variaveis.frm_Nome = Me.Name & "_Obras"
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Holds a conta corrente, an entry account and a histórico together, each as a String.
    ''' </summary>
    Private Structure ConfiguracaoCaixa
        Public ContaCorrente As String
        Public ContaEntrada As String
        Public Historico As String
    End Structure

End Class
