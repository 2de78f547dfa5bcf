' Holds a partial form class's state, which is an ADODB recordset, a DataSet with a BindingSource,
' an OleDb adapter and several flags, and builds its controls when constructed.
Imports System.Windows.Forms

Partial Public Class frm_Financeiro_Manutencao

    Dim TbPermissoes As New ADODB.Recordset
    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource

    Dim Dt_Adapter As System.Data.OleDb.OleDbDataAdapter    '  <- Para conexão com o banco de dados

    Dim X_Obriga_Informar_Carteira_Manutencao_Dados As Boolean = False
    Dim Usa_Controle_Conta_Corrente As Byte
    Dim Tipo_Dados As String
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' InitializeComponent creates the designer-defined controls, so it must run before any code
    ''' that uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
