Imports System.Drawing

''' <summary>
''' Screen and error helpers of this library. They work on the host's controls that Conexao.Conectar
''' placed in Variaveis.
''' </summary>
Public Module Procedures

    ''' <summary>
    ''' Marks the status bar as failed, ends any loading state and shows the error over the host's
    ''' main form. With no host form (library used on its own) the error is only traced.
    ''' </summary>
    Public Sub Trata_Erros(ByVal Erro As String, Optional ByVal Ds_Formulario As String = "")
        Try
            Cursor.Current = Cursors.Default
            If st_Status IsNot Nothing Then st_Status.Text = st_Status.Text & " [ FALHOU ]"
            Trace.WriteLine(Ds_Formulario & ": " & Erro)
            If frm_Pai IsNot Nothing AndAlso Not frm_Pai.IsDisposed Then
                Loading_Fim()
                MessageBox.Show(frm_Pai, Erro & vbNewLine & "BARRA STATUS: " & st_Status.Text,
                                IIf(Ds_Formulario = "", "Erro", Ds_Formulario), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            Trace.WriteLine(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows Mensagem beside Campo. An empty message clears the error.
    ''' </summary>
    Public Sub Provider_Erro(Provider As ErrorProvider, Campo As Control, Mensagem As String)
        Try
            Provider.SetIconAlignment(Campo, ErrorIconAlignment.MiddleLeft)
            Provider.SetError(Campo, Mensagem)
            txt_DescCampo = IIf(Mensagem <> "", Mensagem, Campo.Text)
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Focuses the control with the lowest TabIndex that shows an error.
    ''' </summary>
    Public Sub Seta_Foco_Erro(Provider As ErrorProvider, Formulario As Form)
        Try
            Dim Primeiro As Control = Nothing
            For Each Campo As Control In Todos_Controles(Formulario)
                If Provider.GetError(Campo) <> "" AndAlso (Primeiro Is Nothing OrElse Campo.TabIndex < Primeiro.TabIndex) Then
                    Primeiro = Campo
                End If
            Next
            If Primeiro IsNot Nothing Then Primeiro.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

    Friend Iterator Function Todos_Controles(Pai As Control) As IEnumerable(Of Control)
        For Each Campo As Control In Pai.Controls
            Yield Campo
            For Each Filho In Todos_Controles(Campo)
                Yield Filho
            Next
        Next
    End Function

    ''' <summary>
    ''' Entering a field: keeps its text, highlights it and shows Info in the status bar; Comando 1
    ''' adds the search key.
    ''' </summary>
    Public Sub ComFocus(Campo As Control, Optional Info As String = "", Optional Comando As Integer = 0)
        Try
            txt_DescCampo = Campo.Text
            Campo.BackColor = Color.Lavender
            Select Case Comando
                Case 0
                    st_Status.Text = Info
                Case 1
                    st_Status.Text = Info & " - " & Busca_Descricao_Tecla(Cd_Campo_Pesq) & " p/ Pesquisar."
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Leaving a field: restores its colour and collapses runs of spaces.
    ''' </summary>
    Public Sub SemFocus(Campo As Control, Tipo As Byte)
        Try
            If Tipo = 1 OrElse Tipo = 2 Then Campo.BackColor = Color.White
            Campo.Text = Trim(System.Text.RegularExpressions.Regex.Replace(Campo.Text, " +", " "))
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the host's loading indicator and locks its menus until Loading_Fim.
    ''' </summary>
    Public Sub Loading_Inicia()
        Trava_Host(True)
    End Sub

    Public Sub Loading_Fim()
        Trava_Host(False)
    End Sub

    Private Sub Trava_Host(Ocupado As Boolean)
        Try
            Cursor.Current = IIf(Ocupado, Cursors.WaitCursor, Cursors.Default)
            If Loading IsNot Nothing Then Loading.LoadingCircleControl.Active = Ocupado
            If Menu IsNot Nothing Then Menu.Enabled = Not Ocupado
            If Menu_Suspenso IsNot Nothing Then Menu_Suspenso.Enabled = Not Ocupado
            If sta_Menu IsNot Nothing Then sta_Menu.Enabled = Not Ocupado
            Application.DoEvents()
        Catch ex As Exception
            Trace.WriteLine(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves to the next field; Esc closes the form.
    ''' </summary>
    Public Sub Enter_Tab(Formulario As Form, e As KeyPressEventArgs)
        Try
            If e.KeyChar = Convert.ToChar(13) Then
                e.Handled = True
                Formulario.SelectNextControl(Formulario.ActiveControl, True, True, True, True)
            ElseIf e.KeyChar = Convert.ToChar(27) Then
                e.Handled = True
                Formulario.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Prepares a screen of this library: key preview on and the host's icon.
    ''' </summary>
    Public Sub Carrega_Configuracoes_Formulario(ByVal Formulario As Form)
        Try
            Formulario.KeyPreview = True
            If frm_Pai IsNot Nothing AndAlso frm_Pai.Icon IsNot Nothing Then Formulario.Icon = frm_Pai.Icon
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens a search screen over the current screen, titled Nome_Formulario, and waits for the
    ''' choice.
    ''' </summary>
    Public Sub Centra_Pesquisa(ByVal Formulario_Abrir As Form, ByVal Nome_Formulario As String)
        Try
            Formulario_Abrir.Text = Nome_Formulario
            Formulario_Abrir.ShowInTaskbar = False
            Formulario_Abrir.StartPosition = FormStartPosition.CenterParent
            Formulario_Abrir.ShowDialog(Form.ActiveForm)
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

End Module
