' Designer-generated part of a Windows Forms form class that declares its component container, one
' text box field and a private Boolean flag, all shared with the other partial declarations of the
' class.
Imports ADODB
Imports System.Math
Imports Mivorio.Framework.Forms
Imports Mivorio.Framework.Configuracoes
Imports Mivorio.Framework.Documentos
Imports Mivorio.Framework.Diversos

Imports Mivorio.Builders
Imports nMivorio.Componentes
Imports Mivorio.Framework.Classificacoes
Imports Mivorio.Framework.Controls
Imports Mivorio.Framework.ImportarXML
Imports Mivorio.Framework.Texto
Imports Mivorio.Framework.Movimento

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Compras_Cotacao
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that any method with a Handles clause on this field is attached to
    ''' the control assigned to it.
    ''' </summary>
    Friend WithEvents txtRequisitante As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Starts as False, the Boolean default, when the form is constructed.
    ''' </summary>
    Private X_Alterou_Valores As Boolean

End Class
