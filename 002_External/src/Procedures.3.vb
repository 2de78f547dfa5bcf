' Holds two form helpers: one stores a form's table and view names in Ds_Tabela and Ds_View and
' shows them with the form title in a modal message box; the other turns a key code into its
' function-key label. Both pass any exception to Trata_Erros with the method name.
Imports ADODB
Imports MRG.Controls.UI
Imports Microsoft.Win32

Partial Public Module Procedures

#Region "Informacao_Tabelas: Informa as tabelas e views do form"
    Public Sub Informacao_Tabelas(ByVal Formulario As System.Windows.Forms.Form, _
                                  ByVal Tabela As String, _
                                  ByVal View As String)
        Try
            Dim DS_titulo As String = Formulario.Text   ' Titulo da tela 
            Dim DS_Form As String = Formulario.Name     ' Nome do formulario atual 
            If DS_Form = "" Then
            End If
            ' Set before the dialog, so these fields keep the names from the latest call.
            Ds_Tabela = Tabela
            Ds_View = View
            ' ApplicationModal blocks the application's windows until the box is closed.
            MsgBox("Informações deste Módulo" & vbCrLf & vbCrLf & _
                                               "Módulo:" & vbTab & DS_titulo & vbCrLf & _
                                               "Tabela:" & vbTab & Tabela & vbCrLf & _
                                               "View:  " & vbTab & View & vbCrLf, MsgBoxStyle.Information + MsgBoxStyle.ApplicationModal, My.Application.Info.Title)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Codes 112 to 123 are the Windows virtual-key values of F1 to F12, mapped in order, so 116
    ''' gives F5; other codes give an empty string.
    ''' </summary>
    Public Function Busca_Descricao_Tecla(ByVal Cd_Tecla As Integer) As String
        Try
            Select Case Cd_Tecla
                Case 112
                    Return "F1"
                Case 113
                    Return "F2"
                Case 114
                    Return "F3"
                Case 115
                    Return "F4"
                Case 116
                    Return "F5"
                Case 117
                    Return "F6"
                Case 118
                    Return "F7"
                Case 119
                    Return "F8"
                Case 120
                    Return "F9"
                Case 121
                    Return "F10"
                Case 122
                    Return "F11"
                Case 123
                    Return "F12"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, "")
            ' An error also yields an empty string, as an unknown key does.
            Return ""
        End Try
    End Function

End Module
