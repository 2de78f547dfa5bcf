''' <summary>
''' A small dialog that collects a date in txt_Data. Keystrokes are filtered through Numeros,
''' non-blank text is checked by Format_Data when the box loses focus, and OK flags the box through
''' frm_Principal's ErrorProvider when the text is not a date. Form-level handlers close the dialog
''' on the Cd_Sair key and pass each key press to Enter_Tab. Titulo, Mensagem and Data are plain
''' string properties over protected fields that start as empty strings.
''' </summary>
Public Class frm_Input_Box

#Region "Variaveis Públicas"

    Protected _Titulo As String = ""
    Protected _Mensagem As String = ""
    Protected _Data As String = ""

#End Region

#Region "Rotinas do Formulario"

    Private Sub frm_Input_Box_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Closes only when the key is Cd_Sair and Shift is not held. e.Shift is a Boolean, so
            ' comparing it with 0 is true only for an unshifted press.
            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then e.Handled = False : Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " _
                             & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Input_Box_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " _
                             & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "TextBox"

    Private Sub txt_Data_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles txt_Data.GotFocus
        ' Paired with SemFocus on LostFocus: the box gets its help text "Data de Baixa." with 0 on
        ' entry and 1 on exit.
        Call ComFocus(Me, txt_Data, "Data de Baixa.", 0)
    End Sub

    Private Sub txt_Data_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles txt_Data.LostFocus
        Call SemFocus(Me, txt_Data, 1)
    End Sub

    Private Sub txt_Data_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txt_Data.KeyPress
        ' The typed character becomes its Int32 code, goes through Numeros, and the result is
        ' written back as a Char, so Numeros decides what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Data_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles txt_Data.Validating
        Try
            ' Blank text may leave the box; otherwise a False from Format_Data sets e.Cancel,
            ' which keeps focus in the box until the text passes.
            If Trim(txt_Data.Text) <> "" Then : If Not Format_Data(txt_Data, txt_Data.Text) Then : e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Buttons"

    Private Sub btn_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ok.Click
        Try
            ' A blank date is let through by Validating, so this IsDate test is where an empty or
            ' invalid date gets flagged, with the icon placed to the left of the box.
            If Not IsDate(txt_Data.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Data, "A Data para Baixa é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

    End Sub

#End Region

#Region "Properties"

    Public Property Titulo() As String
        Get
            Return _Titulo
        End Get
        Set(ByVal Value As String)
            _Titulo = Value
        End Set
    End Property

    Public Property Mensagem() As String
        Get
            Return _Mensagem
        End Get
        Set(ByVal Value As String)
            _Mensagem = Value
        End Set
    End Property

    Public Property Data() As String
        Get
            Return _Data
        End Get
        Set(ByVal Value As String)
            _Data = Value
        End Set
    End Property

#End Region

End Class
