' Load applies permissions and settings, creates the stock repository and icons, defaults the
' filters to the logged company and branch, and runs their validators directly to fill the labels.
' Shown searches at once when a product was handed in. Pesquisar runs the branch stock search,
' then reloads the open tab for the current row. The branch region handles numeric entry, lookup
' under the typed company, and the search popup.
Imports System.ComponentModel
Imports System.Reflection
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Estoque

Partial Public Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

#Region "Formulário"

    Private Sub frm_Consulta_Estoque_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            Call Alinha_Header()
            Call Formata_Campos()

            ' The repository is created once per form load.
            _estoqueRepositorio = New EstoqueRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            ' The stock-level icons the stock grids draw in their DS_IMAGEM_ESTOQUE cells.
            img_Estoque_Green = New Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.green.png"))
            img_Estoque_Yellow = New Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.yellow.png"))
            img_Estoque_Red = New Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.red.png"))

            ' Reads a system-wide setting into validarFiliaisCarteiraPagamento.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' The search starts on the logged company and branch.
            txt_Empresa.Text = Codigo_Empresa
            txt_Filial.Text = Codigo_Filial
            txt_DescCampo = ""
            ' The validators are called directly with fresh arguments so the company and branch
            ' labels are filled at load; any Cancel they set is ignored here.
            Call txt_Empresa_Validating(Me, New CancelEventArgs)
            Call txt_Filial_Validating(Me, New CancelEventArgs)

            Call Habilita_Impressao()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>A product handed over by the screen that opened this one is searched at once.</summary>
    Private Sub frm_Consulta_Estoque_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            ' A product already placed in the box is validated, then searched; otherwise focus
            ' goes to the product box if it is enabled.
            If Trim(txt_Produto.Text) <> "" Then
                Call txt_Produto_Validating(Me, New CancelEventArgs)
                Call Get_Estoque()
            ElseIf txt_Produto.Enabled Then
                txt_Produto.Focus()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Consulta_Estoque_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' TbPermissoes is closed only when open, since closing a closed recordset raises an
            ' error.
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            ' frm_Chamou is emptied so the next screen that checks it for "" sets its own name.
            frm_Chamou = String.Empty

            Call Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Consulta_Estoque_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Key combinations with Shift are ignored.
            If e.Shift Then Exit Sub

            Select Case e.KeyCode
                ' Cd_Pesquisar and Cd_Sair are configured key codes, not fixed keys.
                Case Cd_Pesquisar
                    Call Pesquisar()
                Case Cd_Sair
                    Me.Close()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Consulta_Estoque_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The stock per branch for the filters, then the grid of the open tab for the first row.
    ''' </summary>
    Private Sub Pesquisar()
        Call Get_Estoque()
        ' The generic and aggregate product codes are taken from the current row only when the
        ' search returned rows.
        If dgv_Estoque.RowCount > 0 Then
            Cod_Produto_Generico = dgv_Estoque.CurrentRow.Cells("CD_MATERIAL").Value
            Cod_Produto_Agregado = dgv_Estoque.CurrentRow.Cells("CD_MATERIAL").Value
        End If
        ' The tab handler is called directly so the open tab reloads for the new current row.
        Call tab_Principal_Click(tab_Principal, EventArgs.Empty)
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Call Pesquisar()
    End Sub

#End Region

#Region "Campo Filial"

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character passes through Numeros before it reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The configured search key opens the same branch search as the button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The branch is looked up under the company typed in txt_Empresa (the logged one when empty).</summary>
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' The lookup is skipped when the box still holds Variaveis.txt_DescCampo and is not
            ' empty.
            If txt_Filial.Text = Variaveis.txt_DescCampo AndAlso txt_Filial.Text <> "" Then Exit Sub

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                ' The branch is searched under the typed company, or the logged company when that
                ' box is not numeric.
                Dim Empresa As Long = If(IsNumeric(txt_Empresa.Text), CLng(txt_Empresa.Text), CLng(Codigo_Empresa))
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = ? AND CD_EMPRESA = ?", CLng(txt_Filial.Text), Empresa)
                ' No branch found shows the error icon and cancels validation, which keeps the
                ' focus in the box.
                If Descricao Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    Exit Sub
                End If
                lbl_Filial.Text = Descricao
            Else
                ' A blank or non-numeric branch just clears the label, with no error.
                lbl_Filial.Text = ""
            End If

            ' Clears any earlier error icon once the value is accepted.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome is set to this screen's name before the search opens, the same global the
            ' other screens here read as their caller's name.
            Variaveis.frm_Nome = Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
