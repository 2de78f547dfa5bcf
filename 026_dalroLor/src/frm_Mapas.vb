' Builds its fields in code and, on load, copies the address from an open frm_Clientes when the
' shared frm_Nome names that screen. A numeric client code, typed or chosen in the entity search,
' is looked up in SEL_ENTIDADES and fills the address fields. btn_Cliente_Click sets frm_Nome to
' this form's name before opening the search, so the shared value changes once the search is used.
' Abrir Mapa trims the fields, joins the non-empty ones and opens a map search URL through the
' shell.
Imports System.Reflection

''' <summary>
''' The on-line map of an address (Faturamento - Mapas, and frm_Clientes' btn_Localicacao_Mapa_OnLine):
''' opened from frm_Clientes it takes the address on that screen; otherwise a client is picked
''' (txt_Cliente, the entity search) or the address typed. "Abrir Mapa" shows the address in the
''' default browser's map search.
''' </summary>
Public Class frm_Mapas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls are declared WithEvents so the Handles clauses below bind to them; the constructor
    ''' places them on the screen.
    ''' </summary>
    Friend WithEvents btn_Mapa As New ToolStripButton With {.Name = "btn_Mapa", .Text = "Abrir Mapa"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Cliente As New TextBox With {.Name = "txt_Cliente", .Width = 90}
    Friend WithEvents btn_Cliente As New Button With {.Name = "btn_Cliente", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Cliente As New Label With {.Name = "lbl_Cliente", .AutoSize = True, .Margin = New Padding(3, 6, 3, 3)}
    Friend WithEvents txt_Endereco As New TextBox With {.Name = "txt_Endereco", .Width = 400}
    Friend WithEvents txt_Numero As New TextBox With {.Name = "txt_Numero", .Width = 80}
    Friend WithEvents txt_Bairro As New TextBox With {.Name = "txt_Bairro", .Width = 250}
    Friend WithEvents txt_Cidade As New TextBox With {.Name = "txt_Cidade", .Width = 250}
    Friend WithEvents txt_UF As New TextBox With {.Name = "txt_UF", .Width = 40, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents txt_CEP As New TextBox With {.Name = "txt_CEP", .Width = 90}

    Public Sub New()
        Me.Name = "frm_Mapas"
        Me.Text = "Mapas"
        Me.ClientSize = New Size(640, 260)
        ' KeyPreview lets frm_Mapas_KeyDown see Escape and Cd_Sair even while a text box has
        ' focus.
        Me.KeyPreview = True
        Dim Painel = Painel_Campos(Me)
        Linha_Tela(Painel, "Cliente", txt_Cliente, btn_Cliente, lbl_Cliente)
        ' The "Nº" label is created inline and has no field, because nothing reads it afterwards.
        Linha_Tela(Painel, "Endereço", txt_Endereco, New Label With {.Text = "Nº", .AutoSize = True, .Margin = New Padding(3, 6, 3, 3)}, txt_Numero)
        Linha_Tela(Painel, "Bairro", txt_Bairro)
        Linha_Tela(Painel, "Cidade / UF", txt_Cidade, txt_UF)
        Linha_Tela(Painel, "CEP", txt_CEP)
        Barra_Botoes(Me, btn_Mapa, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Mapas_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Both checks are needed. Reading the frm_Clientes default instance when none is open
            ' would create a new, empty form, and its fields would copy blanks.
            If frm_Nome = "frm_Clientes" AndAlso Application.OpenForms.OfType(Of frm_Clientes).Any() Then
                Dim Cliente = frm_Clientes
                txt_Cliente.Text = Cliente.lbl_Cod.Text
                txt_Endereco.Text = Cliente.txt_Endereco.Text
                txt_Numero.Text = Cliente.txt_Numero.Text
                txt_Bairro.Text = Cliente.txt_Bairro.Text
                txt_CEP.Text = Cliente.txt_CEP.Text
                ' lbl_Cidade holds "City/UF". "Cidade/SP" gives city "Cidade" and UF "SP". Text
                ' with no slash all goes to the city and leaves UF as it was. Spaces around the
                ' slash are kept.
                Dim Cidade_UF = Cliente.lbl_Cidade.Text.Split("/"c)
                txt_Cidade.Text = Cidade_UF(0)
                If Cidade_UF.Length > 1 Then txt_UF.Text = Cidade_UF(1)
                lbl_Cliente.Text = Cliente.txt_Entidade.Text
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The name label is cleared first. A non-numeric code then exits and leaves the address fields
    ''' as they were.
    ''' </summary>
    Private Sub Buscar_Cliente()
        Try
            lbl_Cliente.Text = ""
            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub
            Dim Rs As New ADODB.Recordset
            Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' CLng turns the validated text into an integer before it is concatenated into the
            ' query. The static, read-only, client-side cursor is only read here.
            Rs.Open("SELECT * FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(txt_Cliente.Text), CnBanco, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            ' When no entity matches, only the label changes; the address fields keep their
            ' previous values.
            If Rs.EOF Then
                lbl_Cliente.Text = "Cliente não encontrado."
            Else
                lbl_Cliente.Text = Texto_Campo(Rs, "DS_ENTIDADE")
                txt_Endereco.Text = Texto_Campo(Rs, "DS_ENDERECO")
                ' NR_NUMERO is read only if the view has that column. Otherwise the number field
                ' is emptied.
                txt_Numero.Text = If(Existe_Campo(Rs, "NR_NUMERO"), Texto_Campo(Rs, "NR_NUMERO"), "")
                txt_Bairro.Text = Texto_Campo(Rs, "DS_BAIRRO")
                txt_Cidade.Text = Texto_Campo(Rs, "DS_CIDADE")
                txt_UF.Text = Texto_Campo(Rs, "DS_UF")
                txt_CEP.Text = Texto_Campo(Rs, "NR_CEP")
            End If
            Rs.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Compares each field name without regard to case and stops at the first match.
    ''' </summary>
    Private Shared Function Existe_Campo(ByVal Rs As ADODB.Recordset, ByVal Campo As String) As Boolean
        For Each F As ADODB.Field In Rs.Fields
            If String.Equals(F.Name, Campo, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Private Sub txt_Cliente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating
        ' Runs each time focus leaves the code field. e.Cancel is never set, so focus moves on
        ' even when the client is not found.
        Buscar_Cliente()
    End Sub

    Private Sub txt_Cliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cliente.KeyDown
        ' The search key configured in Cd_Campo_Pesq opens the same search as the "..." button.
        If e.KeyCode = Cd_Campo_Pesq Then btn_Cliente_Click(sender, e)
    End Sub

    Private Sub btn_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Cliente.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEntidades, Me.Name, False, False)
            ' Buscar_Cliente runs only when the search reports a selection, and it reads the code
            ' from txt_Cliente.
            If SelecionouRegistroPesquisa Then Buscar_Cliente()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Mapa_Click(sender As Object, e As EventArgs) Handles btn_Mapa.Click
        Try
            ' The number joins the street as "street, number" only when it is filled, and each of
            ' the five parts is trimmed, with blanks dropped. Street "Rua A", number "10", city
            ' "X", UF "SP" and the rest blank give "Rua A, 10, X, SP".
            Dim Partes = {Trim(txt_Endereco.Text) & If(Trim(txt_Numero.Text) = "", "", ", " & Trim(txt_Numero.Text)), txt_Bairro.Text, txt_Cidade.Text, txt_UF.Text, txt_CEP.Text}.
                Select(Function(p) Trim(p)).Where(Function(p) p <> "").ToArray()
            ' The array is empty only when all five fields are blank after trimming.
            If Partes.Length = 0 Then
                MsgBox("Informe o Endereço.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            Dim Endereco = String.Join(", ", Partes) & ", Brasil"
            ' EscapeDataString encodes spaces and commas, so "Rua A, 10" travels as
            ' "Rua%20A%2C%2010". UseShellExecute is required for a URL to open in the default
            ' browser on newer .NET runtimes.
            Process.Start(New ProcessStartInfo("https://www.google.com/maps/search/?api=1&query=" & Uri.EscapeDataString(Endereco)) With {.UseShellExecute = True})
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Mapas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape and the configured exit key both close the screen.
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Cd_Sair Then Me.Close()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
