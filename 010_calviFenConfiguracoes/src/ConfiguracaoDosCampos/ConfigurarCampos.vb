' Builds two lists of a form's nested controls, both ordered by TabIndex: every control, and only
' the controls whose Tag text starts with "tag". The constructor resets both properties through
' Inicializar, then fills them from Obter_Controles. Any failure is rethrown with the line number
' of the exception's innermost frame, which is 0 when no symbol information is available.
Imports System.Windows.Forms
Imports System.Diagnostics
Namespace ConfiguracaoDosCampos
Public Class ConfigurarCampos
    Implements IConfigurarCampos
    ''' <summary>
    ''' Each Catch replaces this with a trace of the caught exception.
    ''' </summary>
    Private st As New StackTrace(True)

#Region "LISTAS DE CAMPOS"

    ''' <summary>
    ''' Lista de Campos Acessíveis.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CamposConfiguraveis() As IList(Of Control) Implements IConfigurarCampos.CamposConfiguraveis
#End Region

#Region "CONSTRUTOR"
    Public Sub New(ByVal Formulario As Form)
        Try
            Inicializar()
            CamposDoFormulario = New List(Of Control)(Obter_Controles(Of Control)(Formulario).OrderBy(Function(ctrl) ctrl.TabIndex).ToList)


            ' Obtém a Lista dos Campos Ordenados pela Ordem de Entrada().
            Dim ListaControles As List(Of Control) = Obter_Controles(Of Control)(Formulario)
            ' The tree is walked a second time, separately from the walk for CamposDoFormulario.
            Dim ListaDeControles As List(Of Control) = ListaControles.OrderBy(Function(ctrl) ctrl.TabIndex).ToList

            ' Obtém os Controles Acessíveis.
            CamposConfiguraveis = New List(Of Control)(ListaDeControles.Where(Function(ctrl) Not IsNothing(ctrl.Tag) AndAlso ctrl.Tag.ToString.Length >= 3 AndAlso ctrl.Tag.ToString.Substring(0, 3) = "tag").ToList)

        Catch ex As Exception
            st = New StackTrace(ex, True)
            Throw New Exception("Erro na Inicialização dos Objetos." & vbCrLf & "Linha: " & st.GetFrame(0).GetFileLineNumber().ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Both properties are lists rather than Nothing before the constructor fills them.
    ''' </summary>
    Private Sub Inicializar()
        Try
            CamposConfiguraveis = New List(Of Control)
            CamposDoFormulario = New List(Of Control)
        Catch ex As Exception
            st = New StackTrace(ex, True)
            Throw New Exception("Erro na Inicialização dos Objetos." & vbCrLf & "Linha: " & st.GetFrame(0).GetFileLineNumber().ToString)
        End Try
    End Sub


#End Region


    ''' <summary>
    ''' The constructor replaces this whole list with a new one.
    ''' </summary>
    Public Property CamposDoFormulario() As IList(Of Control) Implements IConfigurarCampos.CamposDoFormulario

End Class
End Namespace
