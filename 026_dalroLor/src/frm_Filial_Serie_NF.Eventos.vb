' Event handlers for frm_Filial_Serie_NF's series code, NFS-e series lookup, Sintegra shortcut,
' last-volume box and image picker. A numeric code typed into txt_Codigo that exists in
' TBL_EMPRESAS_FILIAIS_SERIE_NOTAS is stored in Variaveis.Codigo_Pesquisado and then loaded
' through Localizar. txt_SerieNFSE checks its code against the same table and shows that series'
' DS_SERIE. The search button sets Variaveis.frm_Nome before Procedures.Centra_Pesquisa, and
' caught errors go to Procedures.Trata_Erros with the handler's name.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Filial_Serie_NF
    Inherits System.Windows.Forms.Form

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call Procedures.ComFocus(Me, txt_Codigo, "Código da Série para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each typed character is swapped for the one Funcoes.Numeros returns for its code, as in
        ' frm_Filial's code boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call Procedures.SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>A code typed over the screen's own loads that series, as the branch screen's code field does.</summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                ' Only CD_SERIE is selected, because the query just confirms that the code exists
                ' before passing it on.
                Dim Rst As Recordset = Executar_Consulta("SELECT CD_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE (CD_SERIE = ?)", CLng(txt_Codigo.Text))
                If Not Rst.EOF Then
                    Variaveis.Codigo_Pesquisado = CLng(Rst.Fields("CD_SERIE").Value)
                    ' The recordset is closed before Localizar runs, so it is not held open while
                    ' the series loads.
                    Rst.Close()
                    Call Localizar()
                Else
                    ' An unknown code is accepted silently: no error icon, no cancel, and the form
                    ' keeps whatever it showed.
                    Rst.Close()
                End If
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Sintegra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Sintegra.KeyDown
        Try
            ' The search key runs btn_Sintegra_Click as if the button had been clicked.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_Sintegra_Click(sender, e)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>A blank or non-numeric last volume becomes 0, as Localizar shows it and Gravar stores it.</summary>
    Private Sub txt_Ultimo_Volume_Validating(sender As Object, e As CancelEventArgs) Handles txt_Ultimo_Volume.Validating
        ' Assigning the number 0 sets the text to "0". Because the check runs on every Validating,
        ' the box never leaves with non-numeric text; for example, "abc" becomes "0".
        If Not IsNumeric(txt_Ultimo_Volume.Text) Then txt_Ultimo_Volume.Text = 0
    End Sub

#Region "Série para Envio da NFS-e"
    Private Sub btn_SerieNFSE_Click(sender As Object, e As EventArgs) Handles btn_SerieNFSE.Click
        Try
            ' The _SerieNFSE suffix identifies this search. Centra_Pesquisa receives an empty form
            ' name here, unlike the searches in frm_Filial.
            Variaveis.frm_Nome = Me.Name & "_SerieNFSE"
            Call Procedures.Centra_Pesquisa(frm_PesqFilial_Serie_NF, "", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SerieNFSE_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SerieNFSE.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_SerieNFSE_Click(sender, e)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SerieNFSE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SerieNFSE.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SerieNFSE_LostFocus(sender As Object, e As EventArgs) Handles txt_SerieNFSE.LostFocus
        Call Procedures.SemFocus(Me, txt_SerieNFSE, 1)
    End Sub

    ''' <summary>The series the NFS-e data go out under (Gravar stores it when numeric); it may be left blank.</summary>
    Private Sub txt_SerieNFSE_Validating(sender As Object, e As CancelEventArgs) Handles txt_SerieNFSE.Validating
        Try
            If txt_SerieNFSE.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_SerieNFSE.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série da NF."
                Application.DoEvents()
                ' This is the same table txt_Codigo looks up, so any existing series code is
                ' accepted here, the screen's own included.
                Dim Rst As Recordset = Executar_Consulta("SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE (CD_SERIE = ?)", CLng(txt_SerieNFSE.Text))
                If Rst.EOF Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNFSE, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    ' An unknown code cancels and keeps focus here, whereas txt_Codigo lets an
                    ' unknown code pass.
                    e.Cancel = True
                Else
                    lbl_SerieNFSE.Text = Rst.Fields("DS_SERIE").Value & ""
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNFSE, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                frm_Principal.st_Status.Text = "Pronto."
            Else
                ' Non-numeric or empty text clears the description, which is how the field is left
                ' blank.
                lbl_SerieNFSE.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNFSE, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Imagem"
    ''' <summary>Gravar reads the picked file from lbl_CaminhoImagem.</summary>
    Private Sub btn_Localizar_Click(sender As Object, e As EventArgs) Handles btn_Localizar.Click
        Try
            Using Dialogo As New OpenFileDialog With {.Title = "Selecione a Imagem",
                                                      .Filter = "Imagens (*.jpg;*.jpeg;*.png;*.bmp;*.gif)|*.jpg;*.jpeg;*.png;*.bmp;*.gif"}
                If Dialogo.ShowDialog() <> DialogResult.OK Then Exit Sub
                ' Copying into a new Bitmap and disposing the original releases the lock that
                ' Image.FromFile holds on the file.
                Using Original As Image = Image.FromFile(Dialogo.FileName)
                    img_Foto.Image = New Bitmap(Original)
                End Using
                ' The path is set only after a successful load. An unreadable image throws first,
                ' leaving the previous picture and path in place.
                lbl_CaminhoImagem.Text = Dialogo.FileName
            End Using
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Only the picture on screen is cleared; Gravar then stores none.</summary>
    Private Sub btn_Apagar_Click(sender As Object, e As EventArgs) Handles btn_Apagar.Click
        img_Foto.Image = Nothing
        lbl_CaminhoImagem.Text = ""
    End Sub
#End Region

End Class
