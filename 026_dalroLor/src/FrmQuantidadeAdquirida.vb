' Edits the object the caller passes in, in place. The constructor fills the labels and suggests
' values from it. The confirm handler writes the two typed values back only after both pass
' validation, and then sets the flag. The caller reads the result through
' ObterQuantidadeConsumoConvertidaSiga after the dialog closes. Cancelling or closing the window
' leaves the object untouched and the flag False, so that call returns Nothing.
Imports Mivorio.Empresarial.Dominio.Entidades

''' <summary>
''' The quantity a prescription (RS, Siga) consumes of a product, in the unit it was bought in: the
''' product, its unit, the dose, the package capacity and the area to treat are shown; the user gives
''' the unit of the conversion and the quantity to consume (suggested: dose × area ÷ capacity).
''' Confirming hands them back; closing otherwise gives Nothing.
''' </summary>
Public Class FrmQuantidadeAdquirida
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Confirmar As New ToolStripButton With {.Name = "btn_Confirmar", .Text = "Confirmar"}
    Friend WithEvents btn_Cancelar As New ToolStripButton With {.Name = "btn_Cancelar", .Text = "Cancelar"}
    Friend WithEvents lbl_Material As New Label With {.Name = "lbl_Material", .AutoSize = True}
    Friend WithEvents lbl_Unidade As New Label With {.Name = "lbl_Unidade", .AutoSize = True}
    Friend WithEvents lbl_Dose As New Label With {.Name = "lbl_Dose", .AutoSize = True}
    Friend WithEvents lbl_Capacidade As New Label With {.Name = "lbl_Capacidade", .AutoSize = True}
    Friend WithEvents lbl_Area As New Label With {.Name = "lbl_Area", .AutoSize = True}
    Friend WithEvents txt_UnidadeConvertida As New TextBox With {.Name = "txt_UnidadeConvertida", .Width = 90}
    Friend WithEvents txt_Quantidade As New TextBox With {.Name = "txt_Quantidade", .Width = 120}

    ''' <summary>
    ''' The same instance the caller holds, so the writes in the confirm handler are visible to the
    ''' caller even before the getter is called.
    ''' </summary>
    Private ReadOnly Quantidade_Consumo As QuantidadeConsumoConvertidaSiga
    ''' <summary>
    ''' This flag is set only by a successful confirm and gates the getter's return value.
    ''' </summary>
    Private Confirmado As Boolean = False

    Public Sub New(ByVal quantidadeConsumoConvertidaSiga As QuantidadeConsumoConvertidaSiga)
        Quantidade_Consumo = quantidadeConsumoConvertidaSiga
        Me.Name = "FrmQuantidadeAdquirida"
        Me.Text = "Quantidade Adquirida"
        Me.ClientSize = New Size(560, 280)
        Me.StartPosition = FormStartPosition.CenterParent
        Dim Campos = Painel_Campos(Me)
        Linha_Tela(Campos, "Produto", lbl_Material)
        Linha_Tela(Campos, "Unidade", lbl_Unidade)
        Linha_Tela(Campos, "Dose", lbl_Dose)
        Linha_Tela(Campos, "Capacidade", lbl_Capacidade)
        Linha_Tela(Campos, "Área a Tratar", lbl_Area)
        Linha_Tela(Campos, "Unidade Convertida", txt_UnidadeConvertida)
        Linha_Tela(Campos, "Quantidade a Consumir", txt_Quantidade)
        Barra_Botoes(Me, btn_Confirmar, btn_Cancelar)

        Dim Q As QuantidadeConsumoConvertidaSiga = Quantidade_Consumo
        lbl_Material.Text = Q.cdMaterial & " - " & Q.dsMaterial
        lbl_Unidade.Text = Q.cdUnidadeMedida & " - " & Q.dsUnidadeMedida
        lbl_Dose.Text = Q.nrDose.ToString("#,##0.0000")
        lbl_Capacidade.Text = Q.nrCapacidade.ToString("#,##0.0000")
        lbl_Area.Text = Q.nrAreaTratar.ToString("#,##0.0000")
        ' A converted unit stored earlier (greater than 0) is shown again. Otherwise the product's
        ' own unit is offered.
        txt_UnidadeConvertida.Text = CStr(If(Q.cdUnidadeMedidaConvertida > 0, Q.cdUnidadeMedidaConvertida, Q.cdUnidadeMedida))
        ' For example, dose 2.5, area 10 and capacity 20 give 2.5 × 10 ÷ 20 = 1.25. With capacity
        ' 0 or below, the division is skipped and the suggestion is 25.
        Dim Sugerida As Decimal = If(Q.nrCapacidade > 0, Math.Round(Q.nrDose * Q.nrAreaTratar / Q.nrCapacidade, 4), Q.nrDose * Q.nrAreaTratar)
        ' A quantity already stored on the object takes priority over the suggestion. The text is
        ' culture-formatted with group separators, which IsNumeric and CDec accept back in the
        ' same culture.
        txt_Quantidade.Text = If(Q.nrQuantidadeASerConsumida > 0, Q.nrQuantidadeASerConsumida, Sugerida).ToString("#,##0.0000")
    End Sub

    ''' <summary>The quantity with the unit and quantity confirmed; Nothing when the dialog was not confirmed.</summary>
    Public Function ObterQuantidadeConsumoConvertidaSiga() As QuantidadeConsumoConvertidaSiga
        If Not Confirmado Then Return Nothing
        Return Quantidade_Consumo
    End Function

    Private Sub btn_Confirmar_Click(sender As Object, e As EventArgs) Handles btn_Confirmar.Click
        ' Only numeric form is checked, so a decimal such as 3.6 passes and CInt stores it rounded
        ' to 4.
        If Not IsNumeric(txt_UnidadeConvertida.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_UnidadeConvertida, "Unidade Inválida.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If Not IsNumeric(txt_Quantidade.Text) OrElse CDec(txt_Quantidade.Text) <= 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Quantidade, "Quantidade Inválida.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        ' These are the only writes to the caller's object, made after both checks have passed.
        Quantidade_Consumo.cdUnidadeMedidaConvertida = CInt(txt_UnidadeConvertida.Text)
        Quantidade_Consumo.nrQuantidadeASerConsumida = CDec(txt_Quantidade.Text)
        Confirmado = True
        Close()
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Close()
    End Sub

End Class
