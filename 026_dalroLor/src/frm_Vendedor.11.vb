' Reads one setting of the current company and drives part of a form: the mobile carrier code box,
' the warehouse and carrier search buttons, and the postal-code search button. Each database read
' builds an ADODB recordset on the shared connection CnBanco with a client-side cursor, opens it
' through Abrir_RecordSet, reads the needed field and then closes it. Searches first store a name
' in the shared frm_Nome and then call Centra_Pesquisa. Every handler passes exceptions to
' Trata_Erros along with its own method name and the form name.
Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Vendedor
    Inherits System.Windows.Forms.Form

#Region " Formulario "


    ''' <summary>
    ''' Sets Usa_Controle_por_Almoxarifado to 1 when the company row for Codigo_Empresa has
    ''' X_USA_CONTROLE_ALMOXARIFADO equal to True, and to 0 otherwise. If no row is returned,
    ''' reading the field raises an error, the flag keeps its previous value, and the error is
    ''' handled in the Catch block.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim Tabela_Sql As ADODB.Recordset = New ADODB.RecordsetClass
            Dim Strsql As String = ""

            ' Gridview refers to the same object as Tabela_Sql, so the recordset opened through
            ' Tabela_Sql is the one read and closed through Gridview.
            Dim Gridview As ADODB.Recordset = Tabela_Sql
            Gridview.ActiveConnection = CnBanco
            Gridview.CursorLocation = CursorLocationEnum.adUseClient

            Strsql = "SELECT X_USA_CONTROLE_ALMOXARIFADO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, 0, Tabela_Sql, Strsql)
            Strsql = String.Empty

            If Gridview.Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then
                Usa_Controle_por_Almoxarifado = 1
            Else
                Usa_Controle_por_Almoxarifado = 0
            End If

            Gridview.Close()
            Tabela_Sql = Nothing
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " ComboBox "


#End Region

#Region " TextBox "

    '--------------------------------------------------
    Private Sub btn_Almoxarifado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Almoxarifado.Click
        Try
            ' frm_Nome is built from this form's name plus a suffix and is set before the search
            ' opens, so its value is already in place when Centra_Pesquisa runs.
            frm_Nome = Name & "_Almoxarifado"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub


#Region "txt_Operadora_Celular"

    Private Sub txt_Operadora_Celular_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operadora_Celular.GotFocus
        Call ComFocus(Me, txt_Operadora_Celular, "Operadora do Celular.", 0)
    End Sub

    Private Sub txt_Operadora_Celular_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Operadora_Celular.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' original key code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Operadora_Celular_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operadora_Celular.LostFocus
        Call SemFocus(Me, txt_Operadora_Celular, 1)
    End Sub

    ''' <summary>
    ''' Looks up a numeric carrier code and shows its description in lbl_Operadora_Celular. Text
    ''' that is not numeric, including empty text, clears the label and the error icon and lets
    ''' focus leave.
    ''' </summary>
    Private Sub txt_Operadora_Celular_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Operadora_Celular.Validating
        Try
            ' When the box holds the same text as txt_DescCampo, validation ends without a lookup
            ' or any change to the error state.
            If txt_Operadora_Celular.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Operadora_Celular.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operadora Celular."
                Application.DoEvents()

                Dim Tabela_Sql As ADODB.Recordset = New ADODB.RecordsetClass
                Dim Strsql As String

                Dim Gridview As ADODB.Recordset = Tabela_Sql
                Gridview.ActiveConnection = CnBanco
                Gridview.CursorLocation = CursorLocationEnum.adUseClient

                Strsql = "SELECT DS_OPERADORA FROM DBO.TBL_OPERADORAS_CELULAR WHERE CD_OPERADORA = " & txt_Operadora_Celular.Text

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, 0, Tabela_Sql, Strsql)
                Strsql = String.Empty

                ' With a client-side cursor, RecordCount gives the real number of rows. Zero means
                ' the code does not exist, so an error icon is shown and e.Cancel keeps focus in
                ' the box.
                If Gridview.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Operadora_Celular, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Operadora_Celular.Text = Gridview.Fields("DS_OPERADORA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Operadora_Celular, "", ErrorIconAlignment.MiddleLeft)
                End If

                Gridview.Close()
                Tabela_Sql = Nothing
                Gridview = Nothing

            Else
                lbl_Operadora_Celular.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Operadora_Celular, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Operadora_Celular_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Operadora_Celular.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq opens the same search as the carrier
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Operadora_Celular_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
#End Region


#End Region

#Region " Button "

    Private Sub btnBuscarCep_Click(sender As Object, e As EventArgs) Handles btnBuscarCep.Click
        Try
            If Me.ValidarCamposBuscaCep Then
                ' lbl_Cidade is read as "UF/City". For "SP/Campinas", IndexOf("/") is 2, so the
                ' city is Mid(text, 4, …) = "Campinas" and the state is Mid(text, 1, 2) = "SP".
                ' Without a slash, Mid gets a length of -1, throws, and the error goes to
                ' Trata_Erros.
                Dim cidade As String = Mid(lbl_Cidade.Text, lbl_Cidade.Text.IndexOf("/") + 2, lbl_Cidade.Text.Length)
                Dim siglaUF As String = Mid(lbl_Cidade.Text, 1, lbl_Cidade.Text.IndexOf("/"))
                ' FormOrigem is set to this form before the dialog opens. Using disposes the
                ' dialog after ShowDialog returns.
                Using buscarCep As New frmBuscarCep(cidade, siglaUF, txt_Endereco.Text) With {
                    .FormOrigem = Me
                }
                    buscarCep.ShowDialog()
                End Using
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "txt_Endereco"
    ''' <summary>
    ''' The button's enabled state is recalculated on every keystroke in the address box.
    ''' </summary>
    Private Sub txt_Endereco_TextChanged(sender As Object, e As EventArgs) Handles txt_Endereco.TextChanged
        Me.ValidarBotaoBuscarCep()
    End Sub
#End Region

#Region "Validações"
    Private Sub ValidarBotaoBuscarCep()
        btnBuscarCep.Enabled = Me.ValidarCamposBuscaCep
    End Sub
    ''' <summary>
    ''' Returns True only when txt_Cidade and lbl_Cidade are both non-empty and the address has more
    ''' than 3 characters. For example, "Rua" (3 characters) gives False and "Rua A" (5 characters)
    ''' gives True.
    ''' </summary>
    Private Function ValidarCamposBuscaCep() As Boolean
        Return Not String.IsNullOrEmpty(txt_Cidade.Text) AndAlso Not String.IsNullOrEmpty(lbl_Cidade.Text) AndAlso txt_Endereco.Text.Length > 3
    End Function


#End Region
    Private Sub btn_Operadora_Celular_Click(sender As Object, e As EventArgs) Handles btn_Operadora_Celular.Click
        Try
            frm_Nome = Name & "_Operadora_Celular"
            ' Unlike the warehouse search, this call also passes the form-name suffix as its
            ' second argument.
            Call Centra_Pesquisa(frm_PesqPadrao, NameOf(frm_Vendedor) & "_Operadora_Celular", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

End Class
