' Partial form class declaring six grid text columns plus MaterialRepositorio and
' FilialRepositorio fields, none of which this part assigns.
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Historico_Materiais
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Friend WithEvents VL_FRETEAP_COMPRA As DataGridViewTextBoxColumn
    ''' <summary>
    ''' WithEvents rewires any Handles-clause methods whenever a column field is reassigned.
    ''' </summary>
    Friend WithEvents AL_ICMS_COMPRA As DataGridViewTextBoxColumn
    Friend WithEvents VL_ICMS_COMPRA As DataGridViewTextBoxColumn
    Friend WithEvents AL_ICMS_ST_COMPRA As DataGridViewTextBoxColumn
    Friend WithEvents VL_ICMS_ST_COMPRA As DataGridViewTextBoxColumn
    Friend WithEvents MVA_COMPRA As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Both repositories start as Nothing, so calling through them before assignment throws.
    ''' </summary>
    Private _materialRepositorio As MaterialRepositorio
    Private _filialRepositorio As FilialRepositorio


    ' Variável para armazenar o Status

End Class
