' Sets up part of the invoice-grouping form: it loads button images from the main form's shared
' image list, reads the grouped-boleto settings for the current branch and company, and keeps the
' titles grid's balance in line with edited interest and fine values.
' Carrega_Configuracoes_Financeiras fills the carteira, forma de pagamento and convênio fields,
' then may lock them and the grouping method when X_Altera_Opcoes is False. Get_Permissao_User_OLD
' reads the user's permission row for this form by its Name. Errors in these routines go to
' Procedures.Trata_Erros with the method name rather than propagating.
Imports Mivorio.Empresarial.Bibliotecas
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports ADODB
Imports System.Drawing.Color
Imports System.Linq
Imports Newtonsoft.Json.Linq
Imports nMivorio.Feed
Imports MRG.Controls.UI
Partial Public Class frm_Financeiro_Agrupamento_Fatura
    Inherits System.Windows.Forms.Form

#Region "[Declaração de Variáveis]"

#Region "[Variáveis Privadas]"

#End Region

#Region "[Variáveis Públicas]"

#End Region

#End Region

#Region "[Métodos e Funções]"

#Region "[Métodos e Funções Privadas]"

    ''' <summary>
    ''' Images are picked by fixed positions in frm_Principal.img_Menus, so reordering that list
    ''' changes these buttons; an index past its end raises and is reported through the Catch.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.nav_Bar.ImageList = frm_Principal.img_Menus
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
            Me.btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

            Me.btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)
            Me.btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the permission row matching this form's Name and Codigo_Usuario, and marks the
    ''' caption read-only when insert, delete and alter are all False. Quotes in Name are doubled
    ''' before being placed in the SQL text.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim SQL As String
                SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Replace(Name, "'", "''") & "') AND " & _
                      "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, TbPermissoes, SQL)
                SQL = String.Empty
            End With

            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text + " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Loads the grouped-boleto configuration for Codigo_Filial and Codigo_Empresa and fills the
    ''' matching fields, skipping any column that is DBNull.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Financeiras()
        Dim Rst As New Recordset
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Configurações Financeiras."
            Application.DoEvents()

            Dim SQL As String = ""

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                SQL = "SELECT CD_CARTEIRA_BOLETO_AGRUPADO, CD_FORMA_PAGAMENTO_BOLETO_AGRUPADO, DS_CARTEIRA_BOLETO_AGRUPADO, " & _
                      "DS_FORMA_PAGAMENTO_BOLETO_AGRUPADO, CD_CONVENIO_BOLETO_AGRUPADO FROM DBO.SEL_FINANCEIRO_CONFIGURACOES " & _
                      "WHERE (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, Rst, SQL)
                SQL = String.Empty

                ' With no configuration row the form cannot work, so it warns and closes; Exit Sub
                ' skips the status reset, but Finally still closes the recordset.
                If .RecordCount <= 0 Then
                    MsgBox("Nenhuma Configuração Financeira Localizada para a Filial Atual!" & _
                           "Verifique as Configuraçãos do Menu [Financeiro / Configurações]", _
                           MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                    Call Me.Close()
                    Exit Sub
                ElseIf Not IsDBNull(.Fields("CD_CARTEIRA_BOLETO_AGRUPADO").Value) Then
                    txt_Carteira_Boleto.Text = .Fields("CD_CARTEIRA_BOLETO_AGRUPADO").Value
                End If

                If Not IsDBNull(.Fields("DS_CARTEIRA_BOLETO_AGRUPADO").Value) Then lbl_Carteira_Boleto.Text = .Fields("DS_CARTEIRA_BOLETO_AGRUPADO").Value

                If Not IsDBNull(.Fields("CD_FORMA_PAGAMENTO_BOLETO_AGRUPADO").Value) Then
                    txt_FrPagto_Boleto.Text = .Fields("CD_FORMA_PAGAMENTO_BOLETO_AGRUPADO").Value
                End If

                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO_BOLETO_AGRUPADO").Value) Then lbl_FrPagto_Boleto.Text = .Fields("DS_FORMA_PAGAMENTO_BOLETO_AGRUPADO").Value

                If Not IsDBNull(.Fields("CD_CONVENIO_BOLETO_AGRUPADO").Value) Then
                    ' Running the convênio Validating handler with a fresh CancelEventArgs makes
                    ' it load the data tied to the code, as if the user had typed it;
                    ' txt_DescCampo is cleared afterwards.
                    Dim cancel As New System.ComponentModel.CancelEventArgs()

                    txt_Convenio.Text = .Fields("CD_CONVENIO_BOLETO_AGRUPADO").Value
                    Call txt_Convenio_Validating(Me, cancel)

                    txt_DescCampo = String.Empty
                End If

                ' When options may not be changed, each group of controls is disabled only if its
                ' configured code is numeric, so a blank or missing setting stays editable.
                If X_Altera_Opcoes = False Then
                    If IsNumeric(.Fields("CD_CARTEIRA_BOLETO_AGRUPADO").Value) Then
                        txt_Carteira_Boleto.Enabled = False
                        lab_Carteira_Boleto.Enabled = False
                        btn_Carteira_Boleto.Enabled = False
                    End If

                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO_BOLETO_AGRUPADO").Value) Then
                        txt_FrPagto_Boleto.Enabled = False
                        btn_FrPagto_Boleto.Enabled = False
                        lab_FrPagto_Boleto.Enabled = False
                    End If

                    If IsNumeric(.Fields("CD_CONVENIO_BOLETO_AGRUPADO").Value) Then
                        txt_Convenio.Enabled = False
                        btn_Convenio.Enabled = False
                        lab_Convenio.Enabled = False
                        txt_NrNosso_Numero.Enabled = False
                        lab_NrNosso_Numero.Enabled = False
                    End If

                    ' The stored method is truncated to a combo index, e.g. 4.7 becomes index 4; a
                    ' value of 0 or less leaves the combo unset and enabled.
                    If Nr_Metodo_Agrupamento > 0 Then
                        cmb_Metodo_Agrupamento.SelectedIndex = CInt(Fix(Nr_Metodo_Agrupamento))
                        cmb_Metodo_Agrupamento.Enabled = False
                        lab_Metodo_Agrupamento.Enabled = False

                        ' With index 4 and X_Utiliza_FrPagto set, the payment method and due date
                        ' are cleared and disabled together.
                        If X_Utiliza_FrPagto AndAlso cmb_Metodo_Agrupamento.SelectedIndex = 4 Then
                            txt_FrPagto_Boleto.Enabled = False
                            btn_FrPagto_Boleto.Enabled = False
                            lab_FrPagto_Boleto.Enabled = False

                            txt_FrPagto_Boleto.Text = ""
                            lbl_FrPagto_Boleto.Text = ""

                            txt_DtVencimento.Enabled = False
                            lab_DtVencimento.Enabled = False
                            txt_DtVencimento.Text = ""
                        End If

                    End If

                End If
                Call .Close()
            End With

            Rst = Nothing
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        Finally
            Call Fechar_Recordset(Rst)
        End Try
    End Sub

#End Region

#Region "[Métodos e Funções Públicas]"


#End Region

#End Region

    ''' <summary>
    ''' Having a handler, even an empty one, stops DataGridView from showing its default error
    ''' dialog when a cell value fails to convert.
    ''' </summary>
    Private Sub dgv_Titulos_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgv_Titulos.DataError

    End Sub

    ''' <summary>
    ''' Rebuilds VL_SALDO as VL_SALDO_CALCULADO plus interest plus fine after any cell edit in the
    ''' current row. Example: 100 + juros 2.5 + multa 1 gives 103.5.
    ''' </summary>
    Private Sub dgv_Titulos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Titulos.CellEndEdit
        Dim Valor_Juros As String = ""
        Dim Valor_Multa As String = ""

        If Not IsDBNull(dgv_Titulos.CurrentRow.Cells("VL_JUROS").Value) Then Valor_Juros = dgv_Titulos.CurrentRow.Cells("VL_JUROS").Value
        If Not IsDBNull(dgv_Titulos.CurrentRow.Cells("VL_MULTA").Value) Then Valor_Multa = dgv_Titulos.CurrentRow.Cells("VL_MULTA").Value

        ' DBNull, blank or non-numeric entries count as zero, so a cleared cell removes its share
        ' from the balance instead of failing the conversion.
        If Not IsNumeric(Valor_Juros) Then Valor_Juros = 0
        If Not IsNumeric(Valor_Multa) Then Valor_Multa = 0

        dgv_Titulos.CurrentRow.Cells("VL_SALDO").Value = _
            CDbl(dgv_Titulos.CurrentRow.Cells("VL_SALDO_CALCULADO").Value) + CDbl(Valor_Juros) + CDbl(Valor_Multa)

        ' Writing the values back as Double normalizes what the user typed, e.g. a blank interest
        ' cell becomes 0.
        dgv_Titulos.CurrentRow.Cells("VL_JUROS").Value = CDbl(Valor_Juros)
        dgv_Titulos.CurrentRow.Cells("VL_MULTA").Value = CDbl(Valor_Multa)

        Valor_Juros = String.Empty
        Valor_Multa = String.Empty
    End Sub

End Class
