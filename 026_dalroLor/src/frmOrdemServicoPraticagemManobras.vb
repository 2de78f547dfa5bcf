' Designer-side partial of a Windows form that disposes its component container and declares
' form-level fields: a recordset, a string, a Boolean flag and three Byte mode codes.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmOrdemServicoPraticagemManobras
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally, base disposal still runs if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Declaração de objetos e variáveis globais"

    Dim _tbPermissoes As ADODB.Recordset

    Dim estado As String

    Dim ordemFaturada As Boolean

#End Region

#Region "Declaração de Constantes"
    ''' <summary>
    ''' The codes are 1, 2 and 3, so a zeroed Byte matches none of them.
    ''' </summary>
    Const ADICIONAR_REGISTRO As Byte = 1
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3
#End Region
End Class
