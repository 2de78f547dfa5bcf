Imports System.Windows.Forms
Namespace ConfiguracaoDosCampos
''' <summary>
''' CamposDoFormulario holds every nested control; CamposConfiguraveis holds only those whose Tag
''' starts with "tag".
''' </summary>
Public Interface IConfigurarCampos
    ''' <summary>
    ''' Lista de Campos do Formulário.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property CamposDoFormulario() As IList(Of Control)

    ''' <summary>
    ''' Lista de Campos Acessíveis.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property CamposConfiguraveis() As IList(Of Control)

End Interface
End Namespace
