' Handles the filter fields of a remittance screen for DDA titles: company, branch, entity, a date
' range and a value range. The load handler resolves the data context and the services and
' configuration that other parts of the class use, and it must run before them. Each code field
' follows the same cycle: focus handlers call Procedures.ComFocus and Procedures.SemFocus,
' KeyPress filters the typed character, and the search key opens a search form. The Validating
' handlers query the database through an ADODB recordset and then either fill the matching label
' or show an error icon and cancel. Every handler with a Try sends exceptions to
' Procedures.Trata_Erros, tagged with the method name taken by reflection.
Imports System.Data.SqlClient
Imports ADODB
Imports System.ComponentModel
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports nMivorio.ServicosBancarios.Gerador
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Mivorio.Empresarial.Repositorio.Extensions
Imports Microsoft.Reporting.WinForms
Imports Ninject
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Financeiro.OLEDB

Partial Public Class frm_Financeiro_DDA_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Normalizes the two value-range boxes. Text that IsNumeric rejects, including an empty box,
    ''' becomes 0, and both boxes are then rewritten with the "Standard" named format.
    ''' txt_VlInicial_Validating calls it after copying the start value into the end box, so both
    ''' boxes always leave here in the same layout. The status bar shows a wait message during the
    ''' work and "Pronto." at the end.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status bar repaint the wait message before the formatting runs.
            Application.DoEvents()

            ' Assigning the number 0 to Text stores the string "0", which Format can then process
            ' like any other numeric text.
            If Not IsNumeric(txt_VlInicial.Text) Then txt_VlInicial.Text = 0
            If Not IsNumeric(txt_VlFinal.Text) Then txt_VlFinal.Text = 0

            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Routes the form's shortcut keys. The form only receives these if key preview is enabled
    ''' elsewhere. Each branch compares e.Shift to 0, which is False, so a shortcut only acts when
    ''' Shift is not held.
    ''' </summary>
    Private Sub frm_Financeiro_Boletos_Arquivo_Remessa_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            '-------------------------
            ' Teclas de Atalho
            '-------------------------

            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' The search key only generates the remittance installments while the "Relação de
                ' Títulos" tab is selected. On any other tab it does nothing.
                Select Case tab_Titulos.SelectedTab.Text
                    Case "Relação de Títulos"
                        Call Gerar_Parcelas_Remessa()
                End Select
            End If

            '-------------------------------------------
            ' Tecla para ver as Informacoes da Tabela
            '-------------------------------------------
            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Shows table information for TMP_FINANCEIRO_DDA_REMESSA. Exit Sub then skips the
                ' exit-key check below.
                Call Procedures.Informacao_Tabelas(Me, "TMP_FINANCEIRO_DDA_REMESSA", "")
                Exit Sub
            End If

            '-----------------
            ' Tecla de Saída
            '-----------------
            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing the form through the exit key goes through the normal Close path, so any
                ' closing handlers still run.
                Me.Close()
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form is passed to Procedures.Enter_Tab together with the form itself.
    ''' </summary>
    Private Sub frm_Financeiro_Boletos_Arquivo_Remessa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Procedures.Enter_Tab(Me, e)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the setup in a fixed order. The context resolved from the Ninject kernel has to exist
    ''' before the two services built from it further down. If any step throws, the remaining steps
    ''' are skipped and the error is only reported, so later fields may stay Nothing.
    ''' </summary>
    Private Sub frm_Financeiro_Boletos_Arquivo_Remessa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            _contexto = IoC.Kernel.Get(Of BancoContexto)()

            ' Creates the report form that is kept in frm_Rel_Financeiro_Contas_Receber_Cliente.
            frm_Rel_Financeiro_Contas_Receber_Cliente = New frm_Rel_Financeiro

            txt_Caminho_Arquivo.Text = "C:\"

            Linha_Atual = 999

            ' Permissions are loaded into TbPermissoes before the menu hints, header alignment,
            ' button states, images and saved form settings are applied.
            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Call Procedures.Dicas_BarraMenu(Me, nav_Bar)
            Call Alinha_Header()
            Call Habilita_Titulos_Gerados()
            Call Carrega_Imagens()
            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            ' Reads the X_VALIDAR_CLIENTES_FILIAL flag once, at load, into
            ' validarFiliaisCarteiraPagamento.
            validarFiliaisCarteiraPagamento = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' The financial configuration is loaded for the company and branch held in Variaveis.
            ' It does not use the codes typed into this form.
            _configuracoesFinanceiro = (New Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterConfiguracao(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial))
            _buscaEntidadeServico = New Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico(_contexto)

            ' _buscaEntidadeServico and _financeiroServico share the same _contexto instance.
            ' ContaCorrenteServico is built from the company and branch codes instead.
            _financeiroServico = New Mivorio.Empresarial.Repositorio.Financeiro.BuscaFinanceiroServico(_contexto)
            _contaCorrenteServico = New Mivorio.Empresarial.Negocios.Financeiro.ContaCorrenteServico(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Empresa"

    ''' <summary>
    ''' Calls ComFocus with a hint text and the value 1. The date and value fields pass 0 here
    ''' instead.
    ''' </summary>
    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        Try
            Call Procedures.ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        Try
            Call Procedures.SemFocus(Me, txt_Empresa, 1)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' The typed key code goes through Funcoes.NumerosP, and the code it returns replaces the
        ' character that reaches the box. There is no Try here, so the returned code must convert
        ' to a Char.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' Pressing the field's search key opens the company search. The KeyEventArgs is passed
            ' on as the click handler's EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the typed company code. Text equal to Variaveis.txt_DescCampo is left alone, with
    ''' no query and no error change. Text that is not numeric, including an empty box, clears the
    ''' label and the error icon. A numeric code either fills lbl_Empresa or shows an error and sets
    ''' e.Cancel, which keeps focus on the field.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If txt_Empresa.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim cn_Mivorio As New ADODB.Recordset
                Dim sSql As String
                ' Rst and cn_Mivorio point to the same Recordset object. The connection and
                ' cursor set through Rst apply to the query that Abrir_RecordSet opens through
                ' cn_Mivorio, and RecordCount is then read back through Rst.
                Dim Rst As ADODB.Recordset = cn_Mivorio

                Rst.ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes ADO load the result, so RecordCount holds the real
                ' row count. A server-side forward-only cursor reports -1 instead.
                Rst.CursorLocation = CursorLocationEnum.adUseClient

                ' Only text that passed IsNumeric above reaches this concatenation.
                sSql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS " & _
                       "WHERE CD_EMPRESA = " & txt_Empresa.Text

                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, cn_Mivorio, sSql)

                sSql = ""

                ' For example, a code with no row in TBL_EMPRESAS gives a RecordCount of 0. The
                ' field then shows "Nenhuma Empresa com este Código." and keeps focus.
                If Rst.RecordCount = 0 Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Empresa.Text = Rst.Fields("DS_EMPRESA").Value
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed on both branches before the references are released.
                Rst.Close()

                cn_Mivorio = Nothing
                Rst = Nothing
            Else
                lbl_Empresa.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Stores this form's name in the shared Variaveis.frm_Nome before the company search
            ' form is centered and shown.
            Variaveis.frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Filial"

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Try
            ' Works the same way as the company field, with its own hint text.
            Call Procedures.ComFocus(Me, txt_Filial, "Código da Filial.", 1)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Try
            Call Procedures.SemFocus(Me, txt_Filial, 1)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the company lookup, but also filters the branch by Variaveis.Codigo_Empresa, not
    ''' by txt_Empresa. For example, with company 1 in Variaveis and branch 3 typed, it looks up
    ''' branch 3 of company 1, whatever code txt_Empresa shows.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If txt_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim cn_Mivorio As New ADODB.Recordset
                Dim sSql As String
                Dim Rst As ADODB.Recordset = cn_Mivorio

                Rst.ActiveConnection = ConexaoBd.CnBanco
                Rst.CursorLocation = CursorLocationEnum.adUseClient

                sSql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                       "WHERE CD_FILIAL = " & txt_Filial.Text & " " & _
                       "AND CD_EMPRESA = " & Variaveis.Codigo_Empresa

                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, cn_Mivorio, sSql)

                sSql = ""

                ' When no branch matches, the error icon is shown and e.Cancel keeps focus in
                ' txt_Filial.
                If Rst.RecordCount = 0 Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Filial.Text = Rst.Fields("DS_FILIAL").Value

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()

                cn_Mivorio = Nothing
                Rst = Nothing
            Else
                lbl_Filial.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Like the company search, it records the form name before opening the branch search
            ' form.
            Variaveis.frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Entidade"

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Try
            Call Procedures.ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Try
            Call Procedures.SemFocus(Me, txt_Entidade, 1)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same NumerosP filter as the company and branch codes.
    ''' </summary>
    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the entity code in TBL_ENTIDADES using the same steps as the company lookup. On
    ''' success it writes DS_ENTIDADE into lbl_Entidade. On failure it shows an error and cancels so
    ''' focus stays here.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim cn_Mivorio As New ADODB.Recordset
                Dim sSql As String
                Dim Rst As ADODB.Recordset = cn_Mivorio

                Rst.ActiveConnection = ConexaoBd.CnBanco
                Rst.CursorLocation = CursorLocationEnum.adUseClient

                sSql = "SELECT CD_ENTIDADE, DS_ENTIDADE " & _
                       "FROM DBO.TBL_ENTIDADES " & _
                       "WHERE CD_ENTIDADE = " & txt_Entidade.Text

                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, cn_Mivorio, sSql)

                sSql = ""

                ' For example, a code that matches no entity gives a RecordCount of 0, so the
                ' error text appears and e.Cancel is set.
                If Rst.RecordCount = 0 Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Entidade.Text = Rst.Fields("DS_ENTIDADE").Value
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()

                cn_Mivorio = Nothing
                Rst = Nothing
            Else
                lbl_Entidade.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Variaveis.frm_Nome = Me.Name
            ' Opens frm_PesqEntidades with the key "frm_Clientes", after recording this form's
            ' name in Variaveis.frm_Nome.
            Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Datas da Pesquisa"

    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        Call Procedures.ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        Call Procedures.SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Date fields use Funcoes.Numeros, not the NumerosP filter used for the code fields.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates and fills the start date. Funcoes.Format_Data receives the box itself as well as
    ''' its text. When it returns False, e.Cancel keeps focus and the error icons are left as they
    ''' are. A valid start date is copied into the end date, replacing any end date typed before. An
    ''' empty start date empties the end date.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            If Trim(txt_DtInicial.Text) <> "" Then
                If Funcoes.Format_Data(Me.txt_DtInicial, Me.txt_DtInicial.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else
                txt_DtFinal.Text = ""
            End If

            ' Both error icons are cleared because the end date was just rewritten to match the
            ' start date, or emptied.
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        Call Procedures.ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        Call Procedures.SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates the end date with the same Format_Data call. A failed format cancels and keeps
    ''' focus here.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If Trim(txt_DtFinal.Text) <> "" Then
                If Not Funcoes.Format_Data(Me.txt_DtFinal, Me.txt_DtFinal.Text) Then
                    e.Cancel = True
                Else
                    ' An end date before the start date only shows an error icon. Cancel is not
                    ' set, so focus can still leave the field. If the start date is not a date,
                    ' no comparison is made and the error icons are cleared.
                    If IsDate(txt_DtInicial.Text) AndAlso CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                ' An empty end date takes the start date's text. For example, with the start date
                ' filled and the end date blank, both boxes end up equal. If the start date is
                ' also blank, both stay empty.
                If Not IsDate(txt_DtFinal.Text) Then txt_DtFinal.Text = txt_DtInicial.Text
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Valores da Pesquisa"

    Private Sub txt_VlInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlInicial.GotFocus
        Try
            ' The value fields pass 0 to ComFocus, like the date fields.
            Call Procedures.ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlInicial.LostFocus
        Try
            Call Procedures.SemFocus(Me, txt_VlInicial, 1)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' Funcoes.NumerosD gets the key code and the focused control's text. During a key press on
        ' this box, that control is the box itself.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Each validation of the start value copies it into the end value, replacing any end value
    ''' typed before. Formata_Campos then turns text that is not numeric into 0 and formats both
    ''' boxes. For example, a blank start value leaves both boxes at 0 in the Standard format.
    ''' </summary>
    Private Sub txt_VlInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating
        Try
            txt_VlFinal.Text = txt_VlInicial.Text
            Call Formata_Campos()
            ' Both error icons are cleared because the two boxes now hold the same value.
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinal.GotFocus
        Try
            ' Shows the hint for the end value, following the same focus cycle as the start value.
            Call Procedures.ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinal.LostFocus
        Try
            Call Procedures.SemFocus(Me, txt_VlFinal, 1)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        ' Uses the same NumerosD filter as the start value, passing the focused box's current
        ' text.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

#End Region

End Class
