' Captures a new supplier or edits an existing one, validating each field as the user leaves it
' and again when saving. The Load handler resolves the data context and then picks a path from
' CodigoFornecedorEdicao: a positive code loads the stored row, zero raises ObterDadosFornecedor
' so the subscriber can prefill the fields. Field checks do not block typing or focus (only the
' city check can cancel); they set or clear icons on frm_Principal.ErrorProvider, and
' ValidarDadosInformados later counts those icons before anything is written. SiglaUf,
' FornecedorEstrangeiro and the "City/UF" text in lbl_Cidade are set by the city lookup and read
' by the state-registration check, the SINTEGRA window and the insert. New rows go in through an
' ADODB recordset, followed by ledger-account generation; edits go out as one UPDATE statement
' through the injected context.
Imports System.ComponentModel
Imports System.Text
Imports System.Windows.Forms
Imports Ninject
Imports nMivorio.Utils
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas

Public Class frmFornecedorSimplificado
    ''' <summary>
    ''' True when the selected city is flagged foreign: ValidarCidade sets it from X_ESTRANGEIRA and
    ''' resets it to False for a non-numeric city code. When True, saving replaces the CNPJ/CPF with
    ''' a zero mask, skips the duplicate check, and the insert builds an international registration
    ''' code.
    ''' </summary>
    Private _FornecedorEstrangeiro As Boolean
    ''' <summary>
    ''' State abbreviation of the selected city, set by ValidarCidade; it chooses the SINTEGRA page
    ''' and window title. It starts empty, so the lookup falls to the general page until a city has
    ''' been validated.
    ''' </summary>
    Private _SiglaUf As String = ""
    ''' <summary>
    ''' Zero means a new supplier; a positive value switches both loading and saving to edit mode.
    ''' It is read in the Load handler, so it must be set before the form is shown.
    ''' </summary>
    Private _CodigoFornecedorEdicao As Integer = 0
    ''' <summary>
    ''' Resolved in the Load handler, so it is Nothing until then; only the edit-mode load and the
    ''' UPDATE use it.
    ''' </summary>
    Private _contexto As BancoContexto
    ''' <summary>
    ''' The argument is ByRef so a handler can assign the prefill object; with no handler, or one
    ''' that assigns nothing, the caller's variable stays Nothing and no field is prefilled.
    ''' </summary>
    Public Event ObterDadosFornecedor(ByRef DadosFornecedor As DadosFornecedorSimplificado)

    Public Property FornecedorEstrangeiro() As Boolean
        Get
            Return _FornecedorEstrangeiro
        End Get
        Set(ByVal Value As Boolean)
            _FornecedorEstrangeiro = Value
        End Set
    End Property

    Public Property SiglaUf() As String
        Get
            Return _SiglaUf
        End Get
        Set(ByVal Value As String)
            _SiglaUf = Value
        End Set
    End Property

    Public Property CodigoFornecedorEdicao() As Integer
        Get
            Return _CodigoFornecedorEdicao
        End Get
        Set(ByVal Value As Integer)
            _CodigoFornecedorEdicao = Value
        End Set
    End Property

    ''' <summary>
    ''' Every key press that reaches the form is handed to Enter_Tab along with the form itself.
    ''' </summary>
    Private Sub frmFornecedorSimplificado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub frmFornecedorSimplificado_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Must run before CarregarConfiguracoesFormulario, because the edit path queries this
        ' context while loading.
        _contexto = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of BancoContexto)()
        CarregarConfiguracoesFormulario()
    End Sub

    ''' <summary>
    ''' Each field pairs a ComFocus call, with its description text and a numeric argument, with a
    ''' SemFocus call on leaving; the numbers differ from field to field and are passed through
    ''' unchanged.
    ''' </summary>
    Private Sub txt_Bairro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Bairro.GotFocus
        Call ComFocus(Me, txt_Bairro, "Descrição do Bairro.", 0)
    End Sub

    Private Sub txt_Bairro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Bairro.KeyPress
        ' Each typed character is swapped for what Funcoes.Letras returns for it with False; the
        ' address, complement, registration, trade-name and company-name fields use the same
        ' filter.
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Bairro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Bairro.LostFocus
        Call SemFocus(Me, txt_Bairro, 1)
    End Sub

    Private Sub txt_Bairro_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Bairro.Validating
        ' e.Cancel is never set, so focus may leave a blank field; the icon left here is what
        ' blocks saving later. Passing an empty message clears an icon left by an earlier check.
        If Trim(txt_Bairro.Text) = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bairro, "Nome do Bairro é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bairro, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_CEP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CEP.GotFocus
        Call ComFocus(Me, txt_CEP, "Número do CEP.", 1)
    End Sub

    Private Sub txt_CEP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CEP.KeyPress
        ' The character code goes through Numeros and the returned code is turned back into a
        ' character; the city, municipal-registration and address-number fields use the same
        ' filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CEP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CEP.LostFocus
        Call SemFocus(Me, txt_CEP, 1)
    End Sub

    Private Sub txt_CEP_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CEP.Validating
        ' The same routine runs when prefilled data arrives, so a typed CEP and a supplied one go
        ' through one lookup.
        ValidarCep()
    End Sub

    Private Sub txt_Cidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade.GotFocus
        Call ComFocus(Me, txt_Cidade, "Código da Cidade do Fornecedor.", 1)
    End Sub

    Private Sub txt_Cidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cidade.KeyDown
        ' The search key configured in Cd_Campo_Pesq opens the same city search as btn_Cidade.
        If e.KeyCode = Cd_Campo_Pesq Then
            PesquisarCidade()
        End If
    End Sub

    Private Sub txt_Cidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cidade.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Cidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade.LostFocus
        Call SemFocus(Me, txt_Cidade, 1)
    End Sub

    Private Sub txt_Cidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating
        ' e.Cancel goes in ByRef, so ValidarCidade can keep focus here when the numeric code
        ' matches no city; this is the only field handler in the form that can cancel.
        ValidarCidade(e.Cancel)
    End Sub

    Private Sub txt_NrCNPJ_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCNPJ.GotFocus
        Call ComFocus(Me, txt_NrCNPJ, "Número do CNPJ/CPF.", 0)
    End Sub

    Private Sub txt_NrCNPJ_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCNPJ.LostFocus
        Call SemFocus(Me, txt_NrCNPJ, 1)
    End Sub

    Private Sub txt_NrCNPJ_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCNPJ.Validating
        ' The Boolean result is discarded; only the reformatted text and the error icon matter
        ' here.
        ValidarCnpjCpf()
    End Sub

    Private Sub txt_Complemento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Complemento.GotFocus
        Call ComFocus(Me, txt_Complemento, "Complemento do Endereço.", 0)
    End Sub

    Private Sub txt_Complemento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Complemento.KeyPress
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Complemento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Complemento.LostFocus
        Call SemFocus(Me, txt_Complemento, 2)
    End Sub

    Private Sub txt_Email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.GotFocus
        Call ComFocus(Me, txt_Email, "Endereço de Email.", 0)
    End Sub

    Private Sub txt_Email_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.LostFocus
        Call SemFocus(Me, txt_Email, 2)
    End Sub

    Private Sub txt_Endereco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco.GotFocus
        Call ComFocus(Me, txt_Endereco, "Endereço do Fornecedor.", 0)
    End Sub

    Private Sub txt_Endereco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Endereco.KeyPress
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Endereco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco.LostFocus
        Call SemFocus(Me, txt_Endereco, 1)
    End Sub

    Private Sub txt_Endereco_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Endereco.Validating
        If Trim(txt_Endereco.Text) = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "O Endereço não pode ficar em branco.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_IE_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_IE.GotFocus
        Call ComFocus(Me, txt_IE, "Inscrição Estadual.", 0)
    End Sub

    Private Sub txt_IE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_IE.KeyPress
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_IE_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_IE.LostFocus
        Call SemFocus(Me, txt_IE, 1)
    End Sub

    Private Sub txt_IE_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_IE.Validating
        ' The state-registration check runs on leaving the field and again during save validation.
        Call ValidarInscricaoEstadual()
    End Sub

    Private Sub txt_InscMunicipal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_InscMunicipal.GotFocus
        Call ComFocus(Me, txt_InscMunicipal, "Número da Inscrição Municipal.", 0)
    End Sub

    Private Sub txt_InscMunicipal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_InscMunicipal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_InscMunicipal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_InscMunicipal.LostFocus
        Call SemFocus(Me, txt_InscMunicipal, 1)
    End Sub

    Private Sub txt_Fantasia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fantasia.GotFocus
        Call ComFocus(Me, txt_Fantasia, "Nome Fantasia do Fornecedor.", 0)
    End Sub

    Private Sub txt_Fantasia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Fantasia.KeyPress
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Fantasia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fantasia.LostFocus
        Call SemFocus(Me, txt_Fantasia, 1)
    End Sub

    Private Sub txt_Fantasia_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Fantasia.Validating
        If String.IsNullOrEmpty(txt_Fantasia.Text.Trim) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fantasia, "Nome Fantasia é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fantasia, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_Numero_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Numero.GotFocus
        Call ComFocus(Me, txt_Numero, "Número do Endereço do Fornecedor.", 0)
    End Sub

    Private Sub txt_Numero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Numero.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Numero_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Numero.LostFocus
        Call SemFocus(Me, txt_Numero, 1)
    End Sub

    Private Sub txt_Numero_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Numero.Validating
        If Trim(txt_Numero.Text) = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Numero, "O Número não pode ficar em branco.", ErrorIconAlignment.MiddleLeft)
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Numero, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Razão Social do Fornecedor.", 0)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        If String.IsNullOrEmpty(txt_Entidade.Text.Trim) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nome do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            ' Once the company name is valid, a blank trade name is filled with it, so the user
            ' only has to type one of them.
            If String.IsNullOrEmpty(txt_Fantasia.Text.Trim) Then txt_Fantasia.Text = txt_Entidade.Text
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' Closes without saving; nothing has been written to the database before a save succeeds.
        Me.Close()
    End Sub

    Private Sub btn_Cidade_Click(sender As Object, e As EventArgs) Handles btn_Cidade.Click
        Me.PesquisarCidade()
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        ' A positive edit code updates that row; otherwise a new row is inserted.
        If CodigoFornecedorEdicao > 0 Then
            Call GravarEdicao()
        Else
            Call Gravar()
        End If
    End Sub

    Private Sub btn_Validar_Click(sender As Object, e As EventArgs) Handles btn_Validar.Click
        ' Opens the SINTEGRA page for the current SiglaUf in a modal window.
        PesquisarInscricaoEstadual()
    End Sub

    Private Sub CarregarConfiguracoesFormulario()
        ' Form-wide configuration is applied before any field is filled.
        Call Carrega_Configuracoes_Formulario(Me)

        If CodigoFornecedorEdicao > 0 Then
            CarregarDadosExistentes()
        Else
            CarregarDadosFornecedor()
        End If
    End Sub

    Private Sub CarregarDadosFornecedor()
        Dim dadosFornecedor As DadosFornecedorSimplificado

        ' dadosFornecedor starts as Nothing; only a handler that assigns the ByRef argument makes
        ' the check below pass.
        RaiseEvent ObterDadosFornecedor(dadosFornecedor)

        If (Not IsNothing(dadosFornecedor)) Then
            txt_CEP.Text = dadosFornecedor.Cep
            txt_Complemento.Text = dadosFornecedor.Complemento
            txt_Email.Text = dadosFornecedor.Email
            txt_Entidade.Text = dadosFornecedor.Nome
            ' The trade name is also filled from Nome, so both name fields start with the same
            ' text.
            txt_Fantasia.Text = dadosFornecedor.Nome
            txt_InscMunicipal.Text = dadosFornecedor.InscricaoMunicipal
            txt_NrCNPJ.Text = dadosFornecedor.CnpjCpf
            txt_Numero.Text = dadosFornecedor.EnderecoNumero

            ' The checks run only on non-empty values, so a partial prefill does not raise
            ' required-field icons. A valid document number is reformatted with its mask, and the
            ' CEP goes through the same lookup as typed input.
            If (Not String.IsNullOrEmpty(txt_NrCNPJ.Text)) Then
                ValidarCnpjCpf()
            End If

            If (Not String.IsNullOrEmpty(txt_CEP.Text)) Then
                ValidarCep()
            End If

            ' Bairro and street are set after the CEP lookup and only when non-empty: a supplied
            ' value overwrites whatever the lookup put in those boxes, and an empty one leaves
            ' them as they are.
            If (Not String.IsNullOrEmpty(dadosFornecedor.Bairro)) Then
                txt_Bairro.Text = dadosFornecedor.Bairro
            End If

            If (Not String.IsNullOrEmpty(dadosFornecedor.Endereco)) Then
                txt_Endereco.Text = dadosFornecedor.Endereco
            End If
        End If
    End Sub

    Private Sub Gravar()
        ' Failed validation returns before the loading indicator starts, so there is nothing to
        ' undo.
        If Not ValidarDadosInformados() Then Exit Sub


        Call Loading_Inicia(False)

        ' Informa nome da View ou Tabela que será aberta
        Dim strSQL_Fornecedor As String = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"

        ' Declar Objeto
        Dim rst_Fornecedor As New ADODB.Recordset

        ' The recordset is filtered on entity code 0 and opened with a client-side cursor and
        ' pessimistic locking; AddNew then appends the new row to it.
        Try
            ' Define as propriedades do Recordset
            rst_Fornecedor.ActiveConnection = CnBanco
            rst_Fornecedor.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Abre o Recordset que desejas manipular
            rst_Fornecedor.Open(strSQL_Fornecedor, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

            ' Cria um novo registro 
            rst_Fornecedor.AddNew()

            ' Both the creating and the updating user are set to the current user; the insert also
            ' fixes the branch.
            rst_Fornecedor.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
            rst_Fornecedor.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
            rst_Fornecedor.Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial
            rst_Fornecedor.Fields("DS_ENTIDADE").Value = txt_IE.Text
            rst_Fornecedor.Fields("NR_CPFCNPJ").Value = txt_NrCNPJ.Text
            ' The document is stored twice: once masked as typed, once stripped of punctuation for
            ' number-only comparisons.
            rst_Fornecedor.Fields("NR_CPFCNPJ_SEM_FORMATO").Value = txt_NrCNPJ.Text.RemoverPontosTracosParentesesBarra()
            rst_Fornecedor.Fields("DS_ENTIDADE").Value = txt_Entidade.Text
            rst_Fornecedor.Fields("DS_FANTASIA").Value = txt_Fantasia.Text
            rst_Fornecedor.Fields("NR_CEP").Value = txt_CEP.Text
            rst_Fornecedor.Fields("CD_CIDADE").Value = txt_Cidade.Text
            rst_Fornecedor.Fields("DS_ENDERECO").Value = txt_Endereco.Text
            rst_Fornecedor.Fields("DS_BAIRRO").Value = txt_Bairro.Text
            rst_Fornecedor.Fields("DS_EMAIL").Value = txt_Email.Text
            rst_Fornecedor.Fields("NR_INSCMUNICIPAL").Value = txt_InscMunicipal.Text
            ' Every row inserted here is flagged as active and as a supplier.
            rst_Fornecedor.Fields("X_ATIVO").Value = 1
            rst_Fornecedor.Fields("X_FORNECEDOR").Value = 1
            ' The update timestamp comes from Busca_DataHora_Servidor called with 4, not from the
            ' local clock.
            rst_Fornecedor.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            rst_Fornecedor.Fields("NR_NUMERO").Value = txt_Numero.Text
            ' A blank state registration is stored as "ISENTO", the same rule
            ' ValidarInscricaoEstadual and GravarEdicao apply.
            rst_Fornecedor.Fields("NR_IE").Value = IIf(String.IsNullOrEmpty(txt_IE.Text.Trim), "ISENTO", txt_IE.Text)
            ' A blank complement becomes a database NULL rather than an empty string, as in
            ' GravarEdicao.
            If Not String.IsNullOrEmpty(txt_Complemento.Text.Trim) Then
                rst_Fornecedor.Fields("DS_COMPLEMENTO").Value = txt_Complemento.Text
            Else
                rst_Fornecedor.Fields("DS_COMPLEMENTO").Value = DBNull.Value
            End If

            ' The branch is also written to DS_FILIAL_ENTIDADE only when validarFiliaisPermitidas
            ' is set.
            If validarFiliaisPermitidas Then
                rst_Fornecedor.Fields("DS_FILIAL_ENTIDADE").Value = Variaveis.Codigo_Filial
            End If

            ' Grava o Recordset
            rst_Fornecedor.Update()

            ' The key is never assigned above; it is read back from the recordset after Update,
            ' from the row as it was stored.
            Dim codigoEntidade = CLng(rst_Fornecedor.Fields("CD_ENTIDADE").Value)

            Dim strRegistrosInternacional = ""
            If (FornecedorEstrangeiro) Then
                ' For a foreign supplier the key is left-padded to 11 digits (1234 becomes
                ' "00000001234") and handed with the integer key to gerarCodigoInternacional; for
                ' a domestic one the string stays empty when it reaches
                ' Formata_RegistroInternacional. CInt throws when the key exceeds
                ' Integer.MaxValue, and the Catch reports it.
                strRegistrosInternacional = codigoEntidade.ToString().PadLeft(11, "0"c)

                Funcoes.gerarCodigoInternacional(CInt(codigoEntidade), strRegistrosInternacional)
            End If

            ' Gerando Conta Contábil
            If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then
                ' With automatic account generation on, this flag chooses between creating the
                ' account in every company's plan and only in Variaveis.Codigo_Empresa; both calls
                ' get the document, name, foreign flag, key and formatted international code.
                If Variaveis.X_Criar_Conta_Contabil_Plano_Todas_Empresas Then
                    Call Gera_Conta_CTB_Fornecedor_Todas_Empresas(txt_NrCNPJ.Text, txt_Entidade.Text, FornecedorEstrangeiro, CStr(codigoEntidade), Funcoes.Formata_RegistroInternacional(strRegistrosInternacional))
                Else
                    Call Gera_Conta_CTB_Fornecedor(txt_NrCNPJ.Text, txt_Entidade.Text, FornecedorEstrangeiro, CStr(codigoEntidade), CInt(Variaveis.Codigo_Empresa), Funcoes.Formata_RegistroInternacional(strRegistrosInternacional), False)
                End If
            Else
                ' Without automatic generation, Gerar_Conta_CTB_Fornecedor_Diversos receives the
                ' form and the new key.
                Call Gerar_Conta_CTB_Fornecedor_Diversos(Me, CStr(codigoEntidade))
            End If

            ' Reached only when no call above threw. The row is already stored at this point, so
            ' an error in account generation is reported by the Catch, the form stays open and the
            ' insert remains.
            Call Loading_Fim(False)

            Me.Close()
        Catch exception As Exception
            Call Trata_Erros($"{exception.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        Finally
            ' The state check covers an Open that failed before the recordset opened; the
            ' reference is released either way.
            If rst_Fornecedor.State = ADODB.ObjectStateEnum.adStateOpen Then
                rst_Fornecedor.Close()
            End If

            rst_Fornecedor = Nothing
        End Try
    End Sub

    Private Sub PesquisarCidade()
        ' Both the search key and btn_Cidade come here. The form name is stored in the shared
        ' frm_Nome before the search opens, and this method reads nothing back itself.
        frm_Nome = Me.Name

        Call Centra_Pesquisa(frm_PesqCidade, "frm_Cidades", False, False)
    End Sub

    Private Sub PesquisarInscricaoEstadual()
        Try
            ' The browser starts navigating before its window exists. The page depends only on an
            ' exact match of SiglaUf.
            Dim windowsBrowserSintegra = New WebBrowser()
            Dim formularioSintegra As Form

            ' Abre a consulta do SINTEGRA do estado da cidade selecionada.
            Select Case SiglaUf
                ' Each listed abbreviation, plus "SU", has its own page; any other value,
                ' including the empty default, falls to Case Else.
                Case "AC"
                    windowsBrowserSintegra.Navigate("http://sefaznet.ac.gov.br/portalsefaz/servlet/hpfsinco")

                Case "AL"
                    windowsBrowserSintegra.Navigate("http://www.sefaz.al.gov.br/asp/sintegra/sintegra.asp?estado=AL")

                Case "AP"
                    windowsBrowserSintegra.Navigate("http://www.sintegra.ap.gov.br/")

                Case "AM"
                    windowsBrowserSintegra.Navigate("http://www.sefaz.am.gov.br/sintegra/sintegra0.asp")

                Case "BA"
                    windowsBrowserSintegra.Navigate("http://www.sefaz.ba.gov.br/Sintegra/sintegra.asp?estado=BA")

                Case "CE"
                    windowsBrowserSintegra.Navigate("http://www.sefaz.ce.gov.br/Sintegra/Sintegra.Asp?estado=CE")

                Case "DF"
                    windowsBrowserSintegra.Navigate("http://www.fazenda.df.gov.br/area.cfm?id_area=110")

                Case "ES"
                    windowsBrowserSintegra.Navigate("http://www.sintegra.es.gov.br/")

                Case "GO"
                    windowsBrowserSintegra.Navigate("http://www.sefaz.go.gov.br/sintegra/sintegra.asp")

                Case "MA"
                    windowsBrowserSintegra.Navigate("http://www.sefaz.ma.gov.br/sintegra/sintegra.asp")

                Case "MT"
                    windowsBrowserSintegra.Navigate("http://www.sefaz.mt.gov.br/sid/consulta/infocadastral/consultar/publica")

                Case "MS"
                    windowsBrowserSintegra.Navigate("http://www.sintegra.ms.gov.br/sintegra.asp?estado=ms")

                Case "MG"
                    windowsBrowserSintegra.Navigate("http://www.sintegra.fazenda.mg.gov.br/")

                Case "PA"
                    windowsBrowserSintegra.Navigate("http://www.sefa.pa.gov.br/sintegra/consultapublica/index.cfm?fuseaction=inicio")

                Case "PB"
                    windowsBrowserSintegra.Navigate("http://sintegra.receita.pb.gov.br/sintegra/sintegra.asp?estado=pb")

                Case "PR"
                    windowsBrowserSintegra.Navigate("http://www.sintegra.fazenda.pr.gov.br/sintegra/")

                Case "PE"
                    windowsBrowserSintegra.Navigate("http://www.sintegra.sefaz.pe.gov.br/")

                Case "PI"
                    windowsBrowserSintegra.Navigate("http://web.sintegra.sefaz.pi.gov.br/")

                Case "RJ"
                    windowsBrowserSintegra.Navigate("http://www.fazenda.rj.gov.br/projetoCPS")

                Case "RN"
                    windowsBrowserSintegra.Navigate("http://ww3.set.rn.gov.br/sintegra")

                Case "RS"
                    windowsBrowserSintegra.Navigate("http://www.sefaz.rs.gov.br/asp/SEF_root/inf/sintegra_entrada.asp")

                Case "RO"
                    windowsBrowserSintegra.Navigate("http://www.sefin.ro.gov.br/sint_consul.asp")

                Case "RR"
                    windowsBrowserSintegra.Navigate("http://sintegra.sefaz.rr.gov.br/")

                Case "SC"
                    windowsBrowserSintegra.Navigate("http://sistemas.sef.sc.gov.br/sintegra")

                Case "SP"
                    windowsBrowserSintegra.Navigate("http://pfeserv1.fazenda.sp.gov.br/sintegrapfe/sintegra.html")

                Case "SE"
                    windowsBrowserSintegra.Navigate("http://www.sefaz.se.gov.br/sintegra")

                Case "TO"
                    windowsBrowserSintegra.Navigate("http://sintegra.sefaz.to.gov.br/")

                Case "SU"
                    windowsBrowserSintegra.Navigate("http://www.suframa.gov.br/sintegra")

                Case Else
                    windowsBrowserSintegra.Navigate("http://www.sintegra.gov.br/")
            End Select

            ' Docking fills the whole 800×600 window with the browser.
            windowsBrowserSintegra.Dock = DockStyle.Fill

            formularioSintegra = New Form()
            formularioSintegra.MinimizeBox = False
            formularioSintegra.Size = New Size(800, 600)
            formularioSintegra.StartPosition = FormStartPosition.CenterScreen
            formularioSintegra.WindowState = FormWindowState.Normal

            ' The abbreviation appears in the title only when it is non-blank.
            If (Trim(SiglaUf) <> "") Then
                formularioSintegra.Text = $"SINTEGRA - {SiglaUf}"
            Else
                formularioSintegra.Text = "SINTEGRA"
            End If

            formularioSintegra.Controls.Add(windowsBrowserSintegra)
            ' ShowDialog blocks until the user closes the window; Dispose then releases it
            ' together with the browser it contains.
            formularioSintegra.ShowDialog()
            formularioSintegra.Dispose()
        Catch exception As Exception
            Call Trata_Erros($"{exception.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Hyphens and outer spaces are removed and written back to the box: "01310-100" becomes
    ''' "01310100", 8 characters, and goes to Get_CEP; "0131-010" becomes 7 characters and gets the
    ''' invalid icon.
    ''' </summary>
    Private Sub ValidarCep()
        txt_CEP.Text = txt_CEP.Text.Replace("-", "").Trim()

        If String.IsNullOrEmpty(txt_CEP.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            If txt_CEP.Text.Replace("-", "").Length = 8 Then
                ' Get_CEP receives the CEP, city, bairro and street boxes, the city label,
                ' SiglaUf, FornecedorEstrangeiro and True.
                Call Get_CEP(txt_CEP, txt_Cidade, lbl_Cidade, txt_Bairro, txt_Endereco, SiglaUf, FornecedorEstrangeiro, True)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancelar is set to True only when a numeric code matches no city; blank or non-numeric input
    ''' only sets an icon and lets focus leave.
    ''' </summary>
    Private Sub ValidarCidade(ByRef Cancelar As Boolean)
        ' DESVIO CASO NÃO SEJA INFORMADA A CIDADE.
        If String.IsNullOrEmpty(txt_Cidade.Text.Trim) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código da Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        ' When the text equals txt_DescCampo, no lookup runs and the label, flags and icons keep
        ' their earlier state.
        If txt_Cidade.Text <> txt_DescCampo Then
            ' VERIFICA SE NÃO FOI DIGITADO LETRAS.
            If IsNumeric(txt_Cidade.Text) Then
                ' Pesquisa por Código da Cidade
                Dim strSQL As String = $"SELECT CD_CIDADE, DS_CIDADE, DS_UF, X_ESTRANGEIRA FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = {txt_Cidade.Text}"
                ' The IsNumeric check above is what allows the code to be placed in the SQL text
                ' unquoted, as a number.
                Dim rst_Cidades As New ADODB.Recordset

                Try
                    rst_Cidades.ActiveConnection = CnBanco
                    rst_Cidades.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Abrir_RecordSet opens the query and receives the method name and form name
                    ' along with it.
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Cidades, strSQL)

                    ' RecordCount is read under the client-side cursor set above, which gives the
                    ' real row count.
                    If rst_Cidades.RecordCount = 0 Then
                        ' Não encontrou Cidade com o Código Informado.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhuma Cidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        Cancelar = True
                    Else
                        ' Encontrou Cidade com o Código Informado.
                        lbl_Cidade.Text = $"{rst_Cidades.Fields("DS_CIDADE").Value}/{rst_Cidades.Fields("DS_UF").Value}"
                        ' These two properties and the "City/UF" label text are what the
                        ' state-registration check, the SINTEGRA window and the save rules read
                        ' later. The CEP icon is cleared too, so a valid city also removes a CEP
                        ' error.
                        SiglaUf = CStr(rst_Cidades.Fields("DS_UF").Value)
                        FornecedorEstrangeiro = CBool(rst_Cidades.Fields("X_ESTRANGEIRA").Value)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Catch exception As Exception
                    Call Trata_Erros($"{exception.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
                Finally
                    If rst_Cidades.State = ADODB.ObjectStateEnum.adStateOpen Then
                        rst_Cidades.Close()
                    End If

                    rst_Cidades = Nothing
                End Try
            Else
                ' A non-numeric code clears the label and the foreign flag. The empty label later
                ' makes ValidarInscricaoEstadual stop with its own icon.
                lbl_Cidade.Text = ""
                FornecedorEstrangeiro = False
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código da Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
        End If
    End Sub

    Private Function ValidarCnpjCpf() As Boolean
        If String.IsNullOrEmpty(txt_NrCNPJ.Text.Trim) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Número do CNPJ/CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            ' Dots, slashes and hyphens are removed, and the length alone decides CPF (11 digits)
            ' or CNPJ (14 digits); any other length gets the generic icon.
            Dim strCnpj = txt_NrCNPJ.Text.Replace(".", "").Replace("/", "").Replace("-", "")

            If strCnpj.Length = 11 Then
                If CPF_Valido(strCnpj) Then
                    ' A valid CPF is rewritten with its mask: "12345678901" becomes
                    ' "123.456.789-01".
                    txt_NrCNPJ.Text = $"{Mid(strCnpj, 1, 3)}.{Mid(strCnpj, 4, 3)}.{Mid(strCnpj, 7, 3)}-{Mid(strCnpj, 10, 2)}"
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, $"O Número {strCnpj} é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                End If
            ElseIf strCnpj.Length = 14 Then
                If Mivorio.Empresarial.Utilitarios.UtilitarioTexto.CnpjValido(strCnpj) Then
                    ' A valid CNPJ is rewritten as 2.3.3/4-2: "12345678000195" becomes
                    ' "12.345.678/0001-95".
                    txt_NrCNPJ.Text = $"{Mid(strCnpj, 1, 2)}.{Mid(strCnpj, 3, 3)}.{Mid(strCnpj, 6, 3)}/{Mid(strCnpj, 9, 4)}-{Mid(strCnpj, 13, 2)}"
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, $"O Número {strCnpj} é um CNPJ Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Informe um CNPJ ou CPF Válido.", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Function

    ''' <summary>
    ''' In edit mode, the query compares both sides through NUMEROS_STRING and excludes the row
    ''' being edited. The result is the matching code concatenated with its name and is shown in the
    ''' message; an empty result means no match, and the method returns True.
    ''' </summary>
    Private Function ValidarCnpjCpfDuplicado() As Boolean
        If CodigoFornecedorEdicao > 0 Then
            Dim sqlTextoWhereEdicao = New StringBuilder()
            sqlTextoWhereEdicao.Append("SELECT CONVERT(VARCHAR(20), CD_ENTIDADE) + DS_ENTIDADE FROM TBL_ENTIDADES ")
            sqlTextoWhereEdicao.Append($"WHERE DBO.NUMEROS_STRING(NR_CPFCNPJ) = DBO.NUMEROS_STRING('{txt_NrCNPJ.Text.Replace("'", "''")}') AND CD_ENTIDADE <> {CodigoFornecedorEdicao} ")

            ' The state registration is added to the filter only when present, so the same
            ' document with a different registration does not count as a duplicate. If
            ' ValidarInscricaoEstadual got past its city check, a blank registration has already
            ' become "ISENTO" and this filter is added.
            If (Not String.IsNullOrEmpty(txt_IE.Text.Trim)) Then
                sqlTextoWhereEdicao.Append($" AND DBO.NUMEROS_STRING(NR_IE) = DBO.NUMEROS_STRING('{txt_IE.Text.Replace("'", "''")}')")
            End If

            Dim entidadeEdicao As String = retornarValorConsulta(Of String)(sqlTextoWhereEdicao.ToString, "", False)

            If Not String.IsNullOrEmpty(entidadeEdicao) Then
                ' X_Permitir_Entidade_Duplicada decides whether the user may confirm a duplicate
                ' with Yes or is always blocked.
                If X_Permitir_Entidade_Duplicada Then
                    Dim pesquisarEntidadeEdicao = MsgBox($"CNPJ Já Cadastrado para a Entidade: {entidadeEdicao}{vbNewLine}Deseja Salvar mesmo assim?",
                                                         MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                                                         My.Application.Info.Title)

                    Return (pesquisarEntidadeEdicao = MsgBoxResult.Yes)
                Else
                    MsgBox($"CNPJ JÁ CADASTRADO PARA A ENTIDADE: {entidadeEdicao}", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Return False
                End If
            End If

            Return True
        End If

        ' For a new record, the stored document goes through LIMPAR_CNPJ_ALFANUMERICO and the
        ' typed one through NUMEROS_STRING, and no row is excluded.
        Dim sqlTextoWhere = New StringBuilder()
        sqlTextoWhere.Append("SELECT CONVERT(VARCHAR(20), CD_ENTIDADE) + DS_ENTIDADE ")
        sqlTextoWhere.Append("  FROM TBL_ENTIDADES ")
        sqlTextoWhere.Append($"WHERE DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = DBO.NUMEROS_STRING('{txt_NrCNPJ.Text.Replace("'", "''")}') ")

        If (Not String.IsNullOrEmpty(txt_IE.Text.Trim)) Then
            sqlTextoWhere.Append($" AND DBO.NUMEROS_STRING(NR_IE) = DBO.NUMEROS_STRING('{txt_IE.Text.Replace("'", "''")}')")
        End If

        Dim entidade As String = retornarValorConsulta(Of String)(sqlTextoWhere.ToString, "", False)

        If Not String.IsNullOrEmpty(entidade) Then
            If X_Permitir_Entidade_Duplicada Then
                Dim pesquisarEntidade = MsgBox($"CNPJ Já Cadastrado para a Entidade: {entidade}{vbNewLine}Deseja Salvar mesmo assim?",
                                              MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                                              My.Application.Info.Title)

                Return (pesquisarEntidade = MsgBoxResult.Yes)
            Else
                MsgBox($"CNPJ JÁ CADASTRADO PARA A ENTIDADE: {entidade}", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' None of these checks returns early; each only sets an icon. The decision comes from
    ''' Verifica_ErrorProvider, which also sees icons left by earlier field events, such as an
    ''' invalid CEP. The city code and address number must pass IsNumeric, so "12A" fails.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        ' VERIFICA SE A RAZÃO SOCIAL FOI INFORMADA.
        If Trim(txt_Entidade.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Razão Social do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        ' VERIFICA SE O NOME FANTASIA FOI INFORMADO.
        If Trim(txt_Fantasia.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fantasia, "Nome Fantasia é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        ' VERIFICA SE O N.CNPJ/CPF FOI INFORMADO.
        If Trim(txt_NrCNPJ.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Número do CNPJ/CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        ' VERIFICA SE O CEP FOI PREENCHIDO
        If Trim(txt_CEP.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        ' VERIFICA SE A CIDADE FOI PREENCHIDA
        If Not IsNumeric(txt_Cidade.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código da Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        ' VERIFICA SE A DESCRIÇÃO DO ENDEREÇO FOI PREENCHIDO
        If Trim(txt_Endereco.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "Descrição do Endereço é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        ' VERIFICA SE O BAIRRO FOI PREENCHIDO.
        If Trim(txt_Bairro.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bairro, "Descrição do Bairro é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        ' VERIFICA SE O NÚMERO DO ENDEREÇO FOI PREENCHIDO.
        If Not IsNumeric(txt_Numero.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Numero, "Número do Endereço é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        ' FORNECEDOR ESTRANGEIRO NÃO POSSUI CNPJ/CPF
        If FornecedorEstrangeiro Then
            ' The zero mask is written into the box itself, so it is the value the insert or
            ' UPDATE stores, and any CNPJ icon is cleared.
            txt_NrCNPJ.Text = "00.000.000/0000-00"
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
        End If

        ' Runs after the foreign override and before the icon count, so a registration error still
        ' blocks the save.
        ValidarInscricaoEstadual()

        If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            ' Seta_Foco_Erro receives the error provider and the form after the warning.
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            Return False
        Else
            ' OrElse short-circuits: a foreign supplier returns True without running the duplicate
            ' query.
            Return FornecedorEstrangeiro OrElse ValidarCnpjCpfDuplicado()
        End If
    End Function

    ''' <summary>
    ''' The state comes from the label text, not from SiglaUf: "Campinas/SP" splits into two parts
    ''' and index 1 gives "SP". A label with no slash yields a single part, so index 1 throws and
    ''' the Catch reports it.
    ''' </summary>
    Private Sub ValidarInscricaoEstadual()
        Try
            If lbl_Cidade.Text = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_IE, "Cidade não informada impossível válidar Inscrição Estadual.", ErrorIconAlignment.MiddleLeft) : Exit Sub

            Dim División() As String = Split(lbl_Cidade.Text, "/", , CompareMethod.Binary)
            ' A blank registration is turned into "ISENTO" in the box before CheckIE sees it.
            If Trim(txt_IE.Text) = "" Then txt_IE.Text = "ISENTO"

            ' CheckIE returns the message used as the icon text; an empty message clears the icon
            ' and counts as valid.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_IE, CheckIE(txt_IE.Text, Trim(División(1))), ErrorIconAlignment.MiddleLeft)

            If frm_Principal.ErrorProvider.GetError(txt_IE) <> "" Then
                ' On failure CheckIE is called a second time, and the typed value is appended to
                ' its message.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_IE, CheckIE(txt_IE.Text, Trim(División(1))) & " - " & txt_IE.Text, ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_IE, "", ErrorIconAlignment.MiddleLeft)
                ' On success the text is replaced by Mascara_IE's result for the same state.
                txt_IE.Text = Mascara_IE(Trim(División(1)), txt_IE.Text)
            End If
        Catch exception As Exception
            Call Trata_Erros($"{exception.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub CarregarDadosExistentes()
        Try
            ' Looks up the row by code and takes the first match or Nothing; when no row matches,
            ' the fields simply stay empty and no message appears.
            Dim fornecedor As Mivorio.Empresarial.BD.Tabelas.Entidade = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Entidade)(Function(x) x.Codigo = CodigoFornecedorEdicao).FirstOrDefault()

            If fornecedor IsNot Nothing Then
                ' Nullable text columns are turned into empty strings before they reach the boxes;
                ' the address number appears only when it has a value.
                txt_IE.Text = If(fornecedor.InscricaoEstadual Is Nothing, "", fornecedor.InscricaoEstadual)
                txt_NrCNPJ.Text = If(fornecedor.NumeroCPFCNPJ Is Nothing, "", fornecedor.NumeroCPFCNPJ)
                txt_Entidade.Text = If(fornecedor.Nome Is Nothing, "", fornecedor.Nome)
                txt_Fantasia.Text = If(fornecedor.NomeFantasia Is Nothing, "", fornecedor.NomeFantasia)
                txt_CEP.Text = If(fornecedor.CEP Is Nothing, "", fornecedor.CEP)
                txt_Cidade.Text = fornecedor.CodigoCidade.ToString()
                txt_Endereco.Text = If(fornecedor.Endereco Is Nothing, "", fornecedor.Endereco)
                txt_Bairro.Text = If(fornecedor.Bairro Is Nothing, "", fornecedor.Bairro)
                txt_Email.Text = If(fornecedor.Email Is Nothing, "", fornecedor.Email)
                txt_InscMunicipal.Text = If(fornecedor.InscricaoMunicipal Is Nothing, "", fornecedor.InscricaoMunicipal)
                txt_Numero.Text = If(fornecedor.NumeroEndereco.HasValue, fornecedor.NumeroEndereco.Value.ToString(), "")
                txt_Complemento.Text = If(fornecedor.DescricaoComplemento Is Nothing, "", fornecedor.DescricaoComplemento)

                ' The stored document is revalidated to apply its mask. The city lookup rebuilds
                ' the label, SiglaUf and FornecedorEstrangeiro that later checks depend on. Its
                ' cancel flag is local and discarded, and the CEP lookup is not rerun, so the
                ' stored address is left as is.
                If (Not String.IsNullOrEmpty(txt_NrCNPJ.Text)) Then
                    ValidarCnpjCpf()
                End If

                If (Not String.IsNullOrEmpty(txt_Cidade.Text)) Then
                    Dim cancelar As Boolean = False
                    ValidarCidade(cancelar)
                End If
            End If
        Catch exception As Exception
            Call Trata_Erros($"{exception.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one UPDATE as text. Quoted values have their single quotes doubled ("Rua D'Oeste"
    ''' becomes 'Rua D''Oeste'). Number and city are inserted unquoted, or as NULL when non-numeric.
    ''' A blank complement becomes NULL and a blank registration "ISENTO". The timestamp uses
    ''' GETDATE() on the server. Creating user, branch and the active and supplier flags are not
    ''' touched, and no ledger account is generated.
    ''' </summary>
    Private Sub GravarEdicao()
        If Not ValidarDadosInformados() Then Exit Sub

        Try
            Dim sqlAtualizacao As New StringBuilder()
            Dim cnpjSemFormato As String = txt_NrCNPJ.Text.RemoverPontosTracosParentesesBarra()
            Dim inscricaoEstadual As String = If(String.IsNullOrWhiteSpace(txt_IE.Text), "ISENTO", txt_IE.Text)
            Dim complemento As String = If(String.IsNullOrWhiteSpace(txt_Complemento.Text), "NULL", $"'{txt_Complemento.Text.Replace("'", "''")}'")
            Dim numero As String = If(IsNumeric(txt_Numero.Text), txt_Numero.Text, "NULL")
            Dim cidade As String = If(IsNumeric(txt_Cidade.Text), txt_Cidade.Text, "NULL")

            sqlAtualizacao.AppendLine("UPDATE DBO.TBL_ENTIDADES SET ")
            sqlAtualizacao.AppendLine($"CD_USUARIOAT = {Variaveis.Codigo_Usuario}, ")
            sqlAtualizacao.AppendLine($"NR_CPFCNPJ = '{txt_NrCNPJ.Text.Replace("'", "''")}', ")
            sqlAtualizacao.AppendLine($"NR_CPFCNPJ_SEM_FORMATO = '{cnpjSemFormato.Replace("'", "''")}', ")
            sqlAtualizacao.AppendLine($"DS_ENTIDADE = '{txt_Entidade.Text.Replace("'", "''")}', ")
            sqlAtualizacao.AppendLine($"DS_FANTASIA = '{txt_Fantasia.Text.Replace("'", "''")}', ")
            sqlAtualizacao.AppendLine($"NR_CEP = '{txt_CEP.Text.Replace("'", "''")}', ")
            sqlAtualizacao.AppendLine($"CD_CIDADE = {cidade}, ")
            sqlAtualizacao.AppendLine($"DS_ENDERECO = '{txt_Endereco.Text.Replace("'", "''")}', ")
            sqlAtualizacao.AppendLine($"DS_BAIRRO = '{txt_Bairro.Text.Replace("'", "''")}', ")
            sqlAtualizacao.AppendLine($"DS_EMAIL = '{txt_Email.Text.Replace("'", "''")}', ")
            sqlAtualizacao.AppendLine($"NR_INSCMUNICIPAL = '{txt_InscMunicipal.Text.Replace("'", "''")}', ")
            sqlAtualizacao.AppendLine($"NR_NUMERO = {numero}, ")
            sqlAtualizacao.AppendLine($"NR_IE = '{inscricaoEstadual.Replace("'", "''")}', ")
            sqlAtualizacao.AppendLine($"DS_COMPLEMENTO = {complemento}, ")
            sqlAtualizacao.AppendLine("DT_ATUALIZACAO = GETDATE() ")
            sqlAtualizacao.AppendLine($"WHERE CD_ENTIDADE = {CodigoFornecedorEdicao}")

            ' The form closes only after the command runs without an exception; otherwise the
            ' Catch reports the error and the form stays open with the user's input.
            _contexto.ExecutarComando(sqlAtualizacao.ToString())

            Me.Close()
        Catch exception As Exception
            Call Trata_Erros($"{exception.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub
End Class
