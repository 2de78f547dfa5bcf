Imports System.ComponentModel
Imports System.Net.Mail
Imports nMivorio

Imports ADODB

Public Class frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento

#Region "Declaração de Variaveis"

    Private frm_Chamou_Detalhamento As String = ""
    Private Ds_Origem As String = ""
    Private validarFiliaisCarteiraPagamento As Boolean = False
#End Region ' Declaração de Variaveis Privadas

#Region "Declarações de Funções Locais"

    ' Evento FormClosing
    Private Sub frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ' Evento Keypress
    Private Sub frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    ' Carrega Dados
    Private Sub frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' Guarda conteudo do Frame Anterior
            frm_Chamou_Detalhamento = Variaveis.frm_Nome
            Variaveis.frm_Nome = ""

            Select Case frm_Chamou_Detalhamento
                Case "frm_Financeiro_Baixa_Titulos_CR"
                    Ds_Origem = "CR"
                Case Else
                    Ds_Origem = "CP"
            End Select

            Call Carrega_Configuracoes_Formulario(Me)
            Call Habilita_Campo(1, Me)

            txt_DtEmissao.Text = Variaveis.Dt_Servidor_Login
            txt_DtLancamento.Text = Variaveis.Dt_Servidor_Login

            If IsNumeric(frm_Financeiro_Baixa_Titulos.txt_Entidade.Text) Then
                txt_Entidade.Text = frm_Financeiro_Baixa_Titulos.txt_Entidade.Text
                lbl_Entidade.Text = frm_Financeiro_Baixa_Titulos.lbl_Entidade.Text
            End If

            If IsNumeric(frm_Financeiro_Baixa_Titulos.txt_Carteira.Text) Then
                txt_Carteira.Text = frm_Financeiro_Baixa_Titulos.txt_Carteira.Text
                lbl_Carteira.Text = frm_Financeiro_Baixa_Titulos.lbl_Carteira.Text
            End If

            If IsNumeric(frm_Financeiro_Baixa_Titulos.txt_FrPagto.Text) Then
                txt_FrPagto.Text = frm_Financeiro_Baixa_Titulos.txt_FrPagto.Text
                lbl_FrPagto.Text = frm_Financeiro_Baixa_Titulos.lbl_FrPagto.Text
            End If

            validarFiliaisCarteiraPagamento = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' Coloca Foco Primeiro Campo de Tela
            txt_Entidade.Focus()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Confirmação 
    Private Sub cmd_Confirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Confirmar.Click
        Try

            If Not IsNumeric(txt_Entidade.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Carteira.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_FrPagto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código do Forma de Pagamento é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtEmissao.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "Data de Emissão é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtLancamento.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "Data de Lançamento é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Variaveis.frm_Nome = ""
            Variaveis.frm_Nome = txt_Entidade.Text & "#SEPARADOR#" & txt_Carteira.Text & "#SEPARADOR#" & txt_FrPagto.Text & "#SEPARADOR#" & txt_DtEmissao.Text & "#SEPARADOR#" & txt_DtLancamento.Text & "#SEPARADOR#" & txt_Historico.Text & "#SEPARADOR#" & txt_Conta_CTB.Text

            Me.Close()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Cancela Processo 
    Private Sub cmb_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Cancelar.Click
        Variaveis.txt_DescCampo = ""
        Me.Close()
    End Sub


    ' Eventos Controle de Input de Dados => Data de Lançamento
    ' Obs: Não Exclua ou Altere os eventos abaixos
    Private Sub txt_DtLancamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLancamento.GotFocus
        ' Informe a seguir o nome do campo (igual a propriedade name do TextBox) no Método "ComFocus" 
        ' assim: Informe o Name "txt_Telefone" que no caso é o nome do TextBox como primeiro parametro e o 
        ' segundo é uma String que informa o que vai constar no Lbl_HelpCampos para o usuário
        Call ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", 0)
    End Sub
    Private Sub txt_DtLancamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLancamento.LostFocus
        ' Informe a seguir o nome do campo (igual a propriedade name do TextBox) no Método "SemFocus" 
        ' Exemplo: Informe o Name "txt_Telefone" que no caso é o nome do TextBox como parametro
        Call SemFocus(Me, txt_DtLancamento, 1)
    End Sub
    Private Sub txt_DtLancamento_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtLancamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtLancamento.Validating
        Try

            If txt_DtLancamento.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf Trim(txt_DtLancamento.Text) <> "" Then
                If Not Format_Data(txt_DtLancamento, txt_DtLancamento.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ' Eventos Controle de Input de Dados => Data da Emissão
    ' Obs: Não Exclua ou Altere os eventos abaixo
    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        ' Informe a seguir o nome do campo (igual a propriedade name do TextBox) no Método "ComFocus" 
        ' assim: Informe o Name "txt_Telefone" que no caso é o nome do TextBox como primeiro parametro e o 
        ' segundo é uma String que informa o que vai constar no Lbl_HelpCampos para o usuário
        Call ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub
    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        ' Informe a seguir o nome do campo (igual a propriedade name do TextBox) no Método "SemFocus" 
        ' Exemplo: Informe o Name "txt_Telefone" que no caso é o nome do TextBox como parametro
        Call SemFocus(Me, txt_DtEmissao, 1)
    End Sub
    Private Sub txt_DtEmissao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtEmissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEmissao.Validating
        Try

            If txt_DtEmissao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf Trim(txt_DtEmissao.Text) <> "" Then
                If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Eventos Controle de Input de Dados => Entidade
    ' Obs: Não Exclua ou Altere os eventos abaixo
    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        ' Informe a seguir o nome do campo (igual a propriedade name do TextBox) no Método "ComFocus" 
        ' assim: Informe o Name "txt_Telefone" que no caso é o nome do TextBox como primeiro parametro e o 
        ' segundo é uma String que informa o que vai constar no Lbl_HelpCampos para o usuário
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        ' Informe a seguir o nome do campo (igual a propriedade name do TextBox) no Método "SemFocus" 
        ' Exemplo: Informe o Name "txt_Telefone" que no caso é o nome do TextBox como parametro
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub
    Private Sub txt_Entidade_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' Chama Pesquisa de Entidades
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ' Validação do Campo => Entidade
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try

            ' Verifica se Houve Alteração
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Entidade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                ' Carrega DataSet com Tabela do Banco de Dados
                Dim Rst_Recordset As New Recordset
                Dim SQLComando As String

                With Rst_Recordset
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                End With

                SQLComando = "SELECT CD_ENTIDADE, DS_ENTIDADE, VL_LIMITE FROM DBO.SEL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Entidade.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Entidade.Text & "')"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Recordset, SQLComando)

                SQLComando = String.Empty

                ' Verifica se Carregou Tabela
                If Rst_Recordset.RecordCount = 0 Then
                    ' Coloca Foco no Erro
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else

                    txt_Entidade.Text = Rst_Recordset.Fields("CD_ENTIDADE").Value
                    lbl_Entidade.Text = Rst_Recordset.Fields("DS_ENTIDADE").Value
                    lbl_Entidade.Text = lbl_Entidade.Text & Get_Limite_Credito_Extenso(txt_Entidade.Text)

                    ' Retira Foco do Erro
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' Fecha Conexao com Tabela
                Rst_Recordset.Close()
                Rst_Recordset = Nothing

            Else
                ' Mostra Tela de Pesquisa de Pessoas
                If txt_Entidade.Text <> "" Then

                    frm_Nome = Me.Name

                    Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

                    If Not IsNumeric(txt_Entidade.Text) Then
                        txt_Entidade.Text = ""
                        lbl_Entidade.Text = ""
                        ' Retira Foco do Erro
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        lbl_Entidade.Text = lbl_Entidade.Text & Get_Limite_Credito_Extenso(txt_Entidade.Text)
                    End If

                Else
                    lbl_Entidade.Text = ""
                    ' Retira Foco do Erro
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ' Pesquisa da Tabela => Entidade
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            ' Mostra Tela de Pesquisa de Pessoas
            frm_Nome = Me.Name & "_" & Ds_Origem
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            Dim Ds_Limite As String = Get_Limite_Credito_Extenso(txt_Entidade.Text)
            If Not lbl_Entidade.Text.EndsWith(Ds_Limite) Then
                lbl_Entidade.Text = lbl_Entidade.Text & Ds_Limite
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Eventos Controle de Input de Dados => Carteira
    ' Obs: Não Exclua ou Altere os eventos abaixo
    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        ' Informe a seguir o nome do campo (igual a propriedade name do TextBox) no Método "ComFocus" 
        ' assim: Informe o Name "txt_Telefone" que no caso é o nome do TextBox como primeiro parametro e o 
        ' segundo é uma String que informa o que vai constar no Lbl_HelpCampos para o usuário
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        ' Informe a seguir o nome do campo (igual a propriedade name do TextBox) no Método "SemFocus" 
        ' Exemplo: Informe o Name "txt_Telefone" que no caso é o nome do TextBox como parametro
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub
    Private Sub txt_Carteira_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' Chama Pesquisa de Carteiras
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ' Validação do Campo => Carteira
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try

            ' Verifica se Houve Alteração
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                ' Carrega DataSet com Tabela do Banco de Dados
                Dim Rst_Recordset As New Recordset
                Dim SQLComando As String

                With Rst_Recordset
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                End With

                If validarFiliaisCarteiraPagamento Then
                    SQLComando = ValidarFiliaisCarteira(txt_Carteira.Text, False, False)
                Else
                    SQLComando = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Recordset, SQLComando)

                SQLComando = String.Empty

                ' Verifica se Carregou Tabela
                If Rst_Recordset.RecordCount = 0 Then
                    ' Coloca Foco no Erro
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else

                    lbl_Carteira.Text = Rst_Recordset.Fields("DS_CARTEIRA").Value

                    ' Retira Foco do Erro
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' Fecha Conexao com Tabela
                Rst_Recordset.Close()
                Rst_Recordset = Nothing

            Else
                lbl_Carteira.Text = ""
                ' Retira Foco do Erro
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ' Pesquisa da Tabela => Carteira
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' Mostra Tela de Pesquisa de Carteiras
            frm_Nome = Me.Name & "_Carteira_" & Ds_Origem
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Eventos Controle de Input de Dados => Forma de Pagamento
    ' Obs: Não Exclua ou Altere os eventos abaixo
    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        ' Informe a seguir o nome do campo (igual a propriedade name do TextBox) no Método "ComFocus" 
        ' assim: Informe o Name "txt_Telefone" que no caso é o nome do TextBox como primeiro parametro e o 
        ' segundo é uma String que informa o que vai constar no Lbl_HelpCampos para o usuário
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub
    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        ' Informe a seguir o nome do campo (igual a propriedade name do TextBox) no Método "SemFocus" 
        ' Exemplo: Informe o Name "txt_Telefone" que no caso é o nome do TextBox como parametro
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub
    Private Sub txt_FrPagto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' Chama Pesquisa de Formas de Pagamento
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ' Validação do Campo => Forma de Pagamento
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try

            ' Verifica se Houve Alteração
            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                ' Carrega DataSet com Tabela do Banco de Dados
                Dim Rst_Recordset As New Recordset
                Dim SQLComando As String

                With Rst_Recordset
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                End With

                If validarFiliaisCarteiraPagamento Then
                    SQLComando = ValidarFiliaisFormaPagamento(txt_FrPagto.Text, False, False)
                Else
                    SQLComando = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Recordset, SQLComando)

                SQLComando = String.Empty

                ' Verifica se Carregou Tabela
                If Rst_Recordset.RecordCount = 0 Then
                    ' Coloca Foco no Erro
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else

                    lbl_FrPagto.Text = Rst_Recordset.Fields("DS_FORMA_PAGAMENTO").Value

                    ' Retira Foco do Erro
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' Fecha Conexao com Tabela
                Rst_Recordset.Close()
                Rst_Recordset = Nothing

            Else
                lbl_FrPagto.Text = ""
                ' Retira Foco do Erro
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ' Pesquisa da Tabela => Forma de Pagamento  
    Private Sub btn_FrPagto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            ' Mostra Tela de Pesquisa de Formas de Pagamento
            frm_Nome = Me.Name & "_FrPagto_" & Ds_Origem
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Eventos Controle de Input de Dados => Conta Contábil 
    Private Sub txt_Conta_CTB_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB.GotFocus
        ' Informe a seguir o nome do campo (igual a propriedade name do TextBox) no Método "ComFocus" 
        ' assim: Informe o Name "txt_Telefone" que no caso é o nome do TextBox como primeiro parametro e o 
        ' segundo é uma String que informa o que vai constar no Lbl_HelpCampos para o usuário
        Call ComFocus(Me, txt_Conta_CTB, "Código da Conta Contábil para Débito.", 1)
    End Sub
    Private Sub txt_Conta_CTB_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB.LostFocus
        ' Informe a seguir o nome do campo (igual a propriedade name do TextBox) no Método "SemFocus" 
        ' Exemplo: Informe o Name "txt_Telefone" que no caso é o nome do TextBox como parametro
        Call SemFocus(Me, txt_Conta_CTB, 1)
    End Sub
    Private Sub txt_Conta_CTB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_CTB.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Conta_CTB_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_CTB_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_CTB.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Conta_CTB_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB.Validating
        Try

            ' Verifica se Houve Alteração
            If txt_Conta_CTB.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_CTB.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Débito."
                Application.DoEvents()

                ' Carrega DataSet com Tabela do Banco de Dados
                Dim Rst_Recordset As New Recordset
                Dim SQLComando As String
                With Rst_Recordset
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                End With

                SQLComando = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE (CD_CONTA = " & txt_Conta_CTB.Text & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (X_TIPO = 0) AND (X_ATIVO = 1)"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Recordset, SQLComando)

                SQLComando = String.Empty

                ' Verifica se Carregou Tabela
                If Rst_Recordset.RecordCount = 0 Then
                    ' Coloca Foco no Erro
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else

                    lbl_Conta_CTB.Text = Rst_Recordset.Fields("DS_CONTA").Value
                    ' Retira Foco do Erro
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' Fecha Conexao com Tabela
                Rst_Recordset.Close()
                Rst_Recordset = Nothing

            ElseIf txt_Conta_CTB.Text <> "" Then
                ' Mostra Tela de Pesquisa de Contabil => Conta
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
                If Not IsNumeric(txt_Conta_CTB.Text) Then
                    txt_Conta_CTB.Text = ""
                    lbl_Conta_CTB.Text = ""
                    ' Retira Foco do Erro
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Texto de Ajuda
                lbl_Conta_CTB.Text = ""
                ' Retira Foco do Erro
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_CTB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_CTB.Click
        Try
            ' Mostra Tela de Pesquisa de Contabil => Conta Débito 
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Eventos Controle de Input de Dados => Histórico Contábil
    Private Sub txt_Historico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.GotFocus
        ' Informe a seguir o nome do campo (igual a propriedade name do TextBox) no Método "ComFocus" 
        ' assim: Informe o Name "txt_Telefone" que no caso é o nome do TextBox como primeiro parametro e o 
        ' segundo é uma String que informa o que vai constar no Lbl_HelpCampos para o usuário
        Call ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub
    Private Sub txt_Historico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.LostFocus
        ' Informe a seguir o nome do campo (igual a propriedade name do TextBox) no Método "SemFocus" 
        ' Exemplo: Informe o Name "txt_Telefone" que no caso é o nome do TextBox como parametro
        Call SemFocus(Me, txt_Historico, 1)
    End Sub
    Private Sub txt_Historico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Historico_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Historico_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Historico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Try

            ' Verifica se Houve Alteração
            If txt_Historico.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Historico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                Application.DoEvents()

                ' Carrega DataSet com Tabela do Banco de Dados
                Dim Rst_Recordset As New Recordset
                Dim SQLComando As String
                With Rst_Recordset
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                End With


                SQLComando = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Recordset, SQLComando)

                SQLComando = String.Empty

                ' Verifica se Carregou Tabela
                If Rst_Recordset.RecordCount = 0 Then
                    ' Coloca Foco no Erro
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else

                    lbl_Historico.Text = Rst_Recordset.Fields("DS_HISTORICO").Value

                    ' Retira Foco do Erro
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' Fecha Conexao com Tabela
                Rst_Recordset.Close()
                Rst_Recordset = Nothing

            ElseIf txt_Historico.Text <> "" Then
                ' Mostra Tela de Pesquisa de Históricos
                frm_Nome = Me.Name & "_Historicos"
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
                If Not IsNumeric(txt_Historico.Text) Then
                    txt_Historico.Text = ""
                    lbl_Historico.Text = ""
                    ' Retira Foco do Erro
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Texto de Ajuda
                lbl_Historico.Text = ""
                ' Retira Foco do Erro
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico.Click
        Try
            ' Mostra Tela de Pesquisa de Históricos
            frm_Chamou = Me.Name
            frm_Nome = Me.Name & "_Historicos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region ' Declarações de Funções Locais

End Class
