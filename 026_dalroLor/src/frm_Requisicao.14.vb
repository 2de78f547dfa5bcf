' Event handlers of the requisition form that look up and check the codes typed into its numeric
' boxes: funcionário, requisição, carteira, forma de pagamento, obra and tabela contábil. Each
' Validating handler writes a status-bar message and opens a client-side ADO recordset on the
' shared connection ConexaoBd.CnBanco. On a hit it fills the matching description label and clears
' the box's error on frm_Principal.ErrorProvider; on a miss it sets that error and cancels the
' event. Search buttons, and the key held in Variaveis.Cd_Campo_Pesq, write a caller tag into
' Variaveis.frm_Nome before opening a lookup form through Centra_Pesquisa. The carteira and forma
' de pagamento boxes need a numeric txt_Cliente before they do anything, and every handler with a
' Try sends exceptions to Trata_Erros with its own method name.
Imports System.Data.OleDb
Imports System.Math
Imports System.Reflection
Imports System.Linq
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Enumeracoes
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Repositorio.Financeiro.CentroCusto
Imports Mivorio.Empresarial.Repositorio.Estoque.Naturezas

Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form

#Region " Procedimentos Privados "

    ''' <summary>
    ''' Accepts the code only if TBL_ENTIDADES has it with X_FUNCIONARIO = 1, plus whatever filter
    ''' text Funcoes.Get_Filtro_Entidade_Filial appends for this form. A hit puts DS_ENTIDADE into
    ''' lbl_Funcionario, and a miss cancels validation so focus stays in the box. Non-numeric text,
    ''' including an empty box, just clears the label and the error icon.
    ''' </summary>
    Private Sub txt_Funcionario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Funcionario.Validating
        Dim rsCombo As New ADODB.Recordset
        Dim strDados As String

        Try

            ' Text equal to Variaveis.txt_DescCampo skips the whole check, so the label and error
            ' state keep whatever they held before.
            If txt_Funcionario.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Funcionario.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Funcionário."
                ' DoEvents lets the status-bar text paint before the blocking query runs.
                Application.DoEvents()

                With rsCombo
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount below give the actual row count,
                    ' which the zero test depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The typed code goes into the SQL text as typed, with IsNumeric as its only
                ' check. For example, 15 gives WHERE CD_ENTIDADE = 15 AND X_FUNCIONARIO = 1,
                ' followed by the branch filter.
                strDados = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES" &
                           " WHERE CD_ENTIDADE = " & txt_Funcionario.Text &
                           " AND X_FUNCIONARIO = 1" & Funcoes.Get_Filtro_Entidade_Filial(Me)

                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsCombo, strDados)
                strDados = String.Empty

                If rsCombo.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Funcionario, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in txt_Funcionario until a known code or non-numeric
                    ' text is entered.
                    e.Cancel = True
                Else
                    lbl_Funcionario.Text = rsCombo.Fields("DS_ENTIDADE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Funcionario, "", ErrorIconAlignment.MiddleLeft)
                End If

                rsCombo.Close()
                rsCombo = Nothing
            Else
                lbl_Funcionario.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Funcionario, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The tag Me.Name &amp; "_Funcionario" is written into Variaveis.frm_Nome before
    ''' frm_PesqEntidades opens, and it is the only state this handler hands over.
    ''' </summary>
    Private Sub btn_Funcionario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Funcionario.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Funcionario"
            Centra_Pesquisa(frm_PesqEntidades, "", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Delegates entirely to Gera_Orcamento_Dav, with no guard or Try block in this handler.
    ''' </summary>
    Private Sub btn_Orcamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Orcamento.Click
        Gera_Orcamento_Dav()
    End Sub

    Private Sub btn_Custos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Custos.Click
        ' The cost breakdown opens only when lbl_Cod holds a number, and Variaveis.frm_Chamou
        ' records this form as the caller first.
        If IsNumeric(lbl_Cod.Text) Then
            Variaveis.frm_Chamou = Me.Name
            Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    ''' <summary>
    ''' Shared by txt_Codigo, txt_Nr_Controle and txt_Ordem_Trabalho, and repeated for the other
    ''' code boxes. Each typed character is replaced by the character whose code Numeros returns for
    ''' the typed character's code.
    ''' </summary>
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress, txt_Nr_Controle.KeyPress, txt_Ordem_Trabalho.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Searches TBL_REQUISICAO for the typed code within the current company, and also within the
    ''' current branch unless the user is an administrator. A hit stores the code in
    ''' Variaveis.Codigo_Pesquisado and calls Localizar. A miss warns, clears the box and calls
    ''' Novo(0). Unlike the other lookups here, it never sets e.Cancel.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Dim strCodigo As String
        Dim rsCodigo As New ADODB.Recordset

        Try
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With rsCodigo
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim usuario As Mivorio.Empresarial.Entities.Usuarios.Usuario
                Dim repositorioUsuario As UsuarioRepositorio
                ' The user record is read on every validation only to get its Administrador flag.
                repositorioUsuario = New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
                usuario = repositorioUsuario.ObterUsuario(Integer.Parse(CStr(Variaveis.Codigo_Usuario)))

                ' Worked example: code 42, company 1, branch 3 and a non-administrator give
                ' (CD_REQUISICAO = 42) AND (CD_EMPRESA = 1) AND (CD_FILIAL = 3). An administrator
                ' gets only the first two terms, so requisitions from any branch of the company
                ' match.
                Dim condicoes = String.Format("(CD_REQUISICAO = {0}) AND (CD_EMPRESA = {1}) {2}", txt_Codigo.Text, Variaveis.Codigo_Empresa, If(usuario.Administrador, "", $"AND (CD_FILIAL = {Variaveis.Codigo_Filial})"))
                strCodigo = "SELECT CD_REQUISICAO FROM DBO.TBL_REQUISICAO" &
                            $" WHERE ({condicoes})"

                ' Retry loop: a failed Open is passed to Get_DeadLock, and the loop tries again
                ' only while that returns True. If it leaves without an open recordset, the
                ' RecordCount read below raises and the outer Catch handles it.
                Do
                    Try
                        rsCodigo.Open(strCodigo, , ADODB.CursorTypeEnum.adOpenDynamic,
                                      ADODB.LockTypeEnum.adLockOptimistic)
                        Exit Do
                    Catch Ex As Exception
                        If Not Get_DeadLock(MethodInfo.GetCurrentMethod.Name, Me.Name, Ex.Message &
                        vbNewLine & "Comando: " & strCodigo) Then
                            Exit Do
                        End If
                    End Try
                Loop

                strCodigo = String.Empty

                If rsCodigo.RecordCount > 0 Then
                    Variaveis.Codigo_Pesquisado = rsCodigo.Fields("CD_REQUISICAO").Value
                    ' The found code is placed in Variaveis.Codigo_Pesquisado before Localizar is
                    ' called with no arguments.
                    Localizar()
                Else
                    MsgBox("Nenhum Registro Localizado!" & vbNewLine &
                           "O Código Digitado é Utilizado Apenas para Pesquisa.",
                           MsgBoxStyle.Exclamation,
                           My.Application.Info.Title)

                    ' Focus is requested only while the box is enabled, because Focus does nothing
                    ' on a disabled control.
                    If txt_Codigo.Enabled Then txt_Codigo.Focus()

                    txt_Codigo.Text = ""
                    ' The box is emptied and Novo(0) is called, so a typed code is only a search
                    ' key and never starts a requisition under that number, as the message tells
                    ' the user.
                    Novo(0)
                End If

                rsCodigo.Close()
                rsCodigo = Nothing

            End If

            ' The status returns to "Pronto." for both numeric and non-numeric input, but not
            ' after the txt_DescCampo early exit or an exception.
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The key held in Variaveis.Cd_Campo_Pesq runs the same lookup as the button, passing the
    ''' KeyEventArgs along as the click's EventArgs.
    ''' </summary>
    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Carteira_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' First requires a numeric customer code. Without one it flags txt_Cliente, blanks the
    ''' carteira and returns without cancelling, so focus can still move on. The SQL comes from
    ''' Funcoes.ValidarFiliaisCarteira when validarFiliaisCarteiraPagamento is set, and otherwise
    ''' from a plain lookup of an active carteira. A found DS_CARTEIRA is then passed through
    ''' Get_Carteira_Autorizada.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Dim RsCarteira As New ADODB.Recordset
        Dim strCarteira As String

        Try
            ' The customer test runs before the txt_DescCampo test, so a missing customer blanks
            ' the carteira even when it holds that value.
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Carteira.Text = ""
                Exit Sub
            End If

            If txt_Carteira.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                With RsCarteira
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                If Me.validarFiliaisCarteiraPagamento Then
                    ' The helper's return value, converted with CStr, becomes the SQL text and is
                    ' opened through Abrir_RecordSet exactly like the inline query.
                    strCarteira = CStr(Funcoes.ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False))
                Else
                    strCarteira = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA" &
                                  " WHERE CD_CARTEIRA = " & txt_Carteira.Text &
                                  " AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsCarteira, strCarteira)
                strCarteira = String.Empty

                If RsCarteira.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The raw description is written first because Get_Carteira_Autorizada takes
                    ' the current label text as an argument, and its result overwrites the label.
                    lbl_Carteira.Text = RsCarteira.Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    lbl_Carteira.Text = Funcoes.Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)
                End If

                RsCarteira.Close()
                RsCarteira = Nothing
            Else
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same customer guard as the Validating handler. After Centra_Pesquisa returns,
    ''' the label is re-run through Get_Carteira_Autorizada, matching what the Validating path does
    ''' after a hit.
    ''' </summary>
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            Variaveis.frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
            lbl_Carteira.Text = Funcoes.Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_FrPagto_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the carteira pattern for the forma de pagamento. The inline query also requires
    ''' X_SOMENTE_VENDA = 1 along with X_ATIVO = 1, and the helper used when
    ''' validarFiliaisCarteiraPagamento is set is ValidarFiliaisFormaPagamento, called with True,
    ''' False instead of False, False.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Dim RsFrPagto As New ADODB.Recordset
        Dim strFrPagto As String = ""

        Try
            ' Without a numeric customer the payment code is blanked and the event is left
            ' uncancelled, the same as for the carteira.
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_FrPagto.Text = ""
                Exit Sub
            End If

            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                With RsFrPagto
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                If Me.validarFiliaisCarteiraPagamento Then
                    strFrPagto = CStr(Funcoes.ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), True, False))
                Else
                    strFrPagto = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO" &
                                 " WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text &
                                 " AND (X_SOMENTE_VENDA = 1)" &
                                 " AND (X_ATIVO = 1)"
                End If

                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsFrPagto, strFrPagto)
                strFrPagto = String.Empty

                If RsFrPagto.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' As with the carteira, the label holds the raw description just long enough
                    ' to be passed into Get_Forma_Pagamento_Autorizada, whose result replaces it.
                    lbl_FrPagto.Text = RsFrPagto.Fields("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    lbl_FrPagto.Text = Funcoes.Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)
                End If

                RsFrPagto.Close()
                RsFrPagto = Nothing
            Else
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Refuses to open the lookup until txt_Cliente is numeric, then re-checks the chosen code
    ''' through Get_Forma_Pagamento_Autorizada once Centra_Pesquisa returns.
    ''' </summary>
    Private Sub btn_FrPagto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            Variaveis.frm_Nome = Me.Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
            lbl_FrPagto.Text = Funcoes.Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Obra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obra.GotFocus
        ComFocus(Me, txt_Obra, "Código do Obra.", 1)
    End Sub

    Private Sub txt_Obra_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obra.LostFocus
        SemFocus(Me, txt_Obra, 1)
    End Sub

    Private Sub txt_Obra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Obra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Obra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Obra.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Obra_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the funcionário lookup, but opens the recordset itself with the Get_DeadLock retry
    ''' loop instead of Abrir_RecordSet. Its query filters by CD_OBRA only, with no company, branch
    ''' or active flag.
    ''' </summary>
    Private Sub txt_Obra_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating
        Dim strCodigo As String
        Dim rsCodigo As New ADODB.Recordset

        Try
            If txt_Obra.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Obra.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                With rsCodigo
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                strCodigo = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txt_Obra.Text
                ' The same retry rule as in txt_Codigo_Validating applies: the loop repeats only
                ' while Get_DeadLock returns True, and an unopened recordset makes the RecordCount
                ' test raise into the Catch.
                Do
                    Try
                        rsCodigo.Open(strCodigo, , ADODB.CursorTypeEnum.adOpenDynamic,
                                      ADODB.LockTypeEnum.adLockOptimistic)
                        Exit Do
                    Catch Ex As Exception
                        If Not Get_DeadLock(MethodInfo.GetCurrentMethod.Name, Me.Name, Ex.Message &
                        vbNewLine & "Comando: " & strCodigo) Then
                            Exit Do
                        End If
                    End Try
                Loop
                strCodigo = String.Empty

                If rsCodigo.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                    ' A miss keeps focus in txt_Obra, while non-numeric text clears lbl_Obra and
                    ' lets focus leave.
                    e.Cancel = True
                Else
                    lbl_Obra.Text = rsCodigo.Fields("DS_OBRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
                End If

                rsCodigo.Close()
                rsCodigo = Nothing
            Else
                lbl_Obra.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The caller tag here is "_Obras", which differs from the box name txt_Obra.
    ''' </summary>
    Private Sub btn_Obra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Obra.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Obras"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frm_PesqTabela_Contabil with "frm_Requisicao_Entrada" as the second argument, where
    ''' the other lookups pass "frm_Carteira", "frm_Forma_Pagamento" or "frm_Obras".
    ''' </summary>
    Private Sub btn_TabelaContabil_Click(sender As Object, e As EventArgs) Handles btn_TabelaContabil.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Tabela_Contabil"
            Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Requisicao_Entrada", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_TabelaContabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.GotFocus
        ComFocus(Me, txt_TabelaContabil, "Tabela Contábil.", 1)
    End Sub

    Private Sub txt_TabelaContabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.LostFocus
        SemFocus(Me, txt_TabelaContabil, 1)
    End Sub

    Private Sub txt_TabelaContabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key opens the tabela contábil lookup through the button handler, forwarding the
    ''' KeyEventArgs as its EventArgs.
    ''' </summary>
    Private Sub txt_TabelaContabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_TabelaContabil.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_TabelaContabil_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
