' Sets up the form's data holders and option flags, and loads its navigation bar and button icons
' from the main form's shared image list; any failure goes to the shared error handler rather than
' being thrown.
Imports ADODB
Partial Public Class frm_Financeiro_Cheques_Recebidos_Baixas
    Inherits System.Windows.Forms.Form

    Private TbPermissoes As New ADODB.Recordset
    Private Ds_Cheques As New DataSet
    Private Bs_Cheques As New BindingSource
    Private X_Baixa_Cheque As Boolean = True
    Private X_Obriga_Conta_Corrente_Baixa_Cheque_Recebido As Boolean = False
    Private X_Exportar_OBS_CHQ_Recebido As Boolean = False
    Private Nr_Metodo_Gerar_Transferencia As Long = 0
    ''' <summary>
    ''' Declared with upper bound 0, so it starts as a one-element array.
    ''' </summary>
    Private Vetor_Dados(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Carrega_Imagens()
        Try
            ' Each icon is picked by a fixed index in that shared list, so reordering the list
            ' changes which image each button shows.
            Me.nav_Bar.ImageList = dalroLor.frm_Principal.img_Menus
            Me.btn_Ajuda.Image = dalroLor.frm_Principal.img_Menus.Images(7)
            Me.btn_Pesquisar.Image = dalroLor.frm_Principal.img_Menus.Images(3)
            Me.btn_Limpar.Image = dalroLor.frm_Principal.img_Menus.Images(23)
            Me.btn_Sair.Image = dalroLor.frm_Principal.img_Menus.Images(9)
            Me.btn_Baixar.Image = dalroLor.frm_Principal.img_Menus.Images(11)
            Me.btn_Abrir.Image = dalroLor.frm_Principal.img_Menus.Images(78)
            Me.btn_Imprimir.Image = dalroLor.frm_Principal.img_Menus.Images(4)
        Catch ex As Exception
            ' The current method's name is appended through reflection so the handler can report
            ' where the failure happened; the exception is not rethrown.
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
