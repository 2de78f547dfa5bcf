' Validates the typed access key and justification, then writes one event XML file to disk;
' nothing in this form transmits it. The click handler runs in a fixed order. Each field check
' clears its own error mark only once it passes. The branch document number and the server time
' are read next. The Id and file path are derived from the key. Finally XmlTextWriter streams the
' elements in nesting order and closes them all at once. Any exception from the lookups or the
' file writing goes to Trata_Erros.
Imports System.Reflection
Imports System.Xml

''' <summary>
''' The CT-e event "Prestação do Serviço em Desacordo" (tpEvento 610110): the branch, as the CT-e's
''' taker, declares the transport service of the CT-e of the access key given disputed, with its
''' reason (xObs, 15 to 255 characters). The event's XML is written as the NF-e events write
''' theirs (see nfe.XML_Carta_Correcao_Faturamento), in the program's CTe\Eventos folder, named by
''' its Id (ID610110 + access key + sequence).
''' </summary>
Public Class FrmCteEventoPrestacaoServicoDesacordo
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Enviar As New ToolStripButton With {.Name = "btn_Enviar", .Text = "Gerar Evento"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Chave As New TextBox With {.Name = "txt_Chave", .Width = 330, .MaxLength = 44}
    Friend WithEvents txt_Justificativa As New TextBox With {.Name = "txt_Justificativa", .Width = 600, .Height = 90, .Multiline = True, .MaxLength = 255, .ScrollBars = ScrollBars.Vertical}

    Public Sub New()
        Me.Name = "FrmCteEventoPrestacaoServicoDesacordo"
        Me.Text = "CT-e - Evento de Prestação do Serviço em Desacordo"
        Me.ClientSize = New Size(820, 220)
        Me.KeyPreview = True
        Dim Campos = Painel_Campos(Me)
        Linha_Tela(Campos, "Chave de Acesso CT-e", txt_Chave)
        Linha_Tela(Campos, "Justificativa", txt_Justificativa)
        Barra_Botoes(Me, btn_Enviar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub btn_Enviar_Click(sender As Object, e As EventArgs) Handles btn_Enviar.Click
        Try
            Dim Chave As String = Trim(txt_Chave.Text)
            ' Trim removes only the outer spaces, so a key pasted with inner spaces, dashes or 43
            ' digits is rejected here rather than written into the Id and file name.
            If Chave.Length <> 44 OrElse Not Chave.All(AddressOf Char.IsDigit) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Chave, "A Chave de Acesso do CT-e deve ter 44 dígitos.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' The key's error mark is cleared only after it passes, so a message left from an
            ' earlier click disappears once the key is corrected.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Chave, "", ErrorIconAlignment.MiddleLeft)
            ' Only the lower bound is checked here. The upper bound of 255 comes from MaxLength on
            ' the text box, and a justification of 14 characters after trimming is refused.
            If Len(Trim(txt_Justificativa.Text)) < 15 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Justificativa, "A Justificativa deve ter no mínimo 15 caracteres.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_Justificativa, "", ErrorIconAlignment.MiddleLeft)

            frm_Principal.st_Status.Text = " Aguarde... Gerando Evento do CT-e."
            ' DoEvents lets the status bar repaint before the database lookups block the UI
            ' thread.
            Application.DoEvents()

            Dim Classe_NFe As New nfe()
            Dim Nr_CNPJ_Filial As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            ' Strips the mask punctuation, so a stored value like "12.345.678/0001-90" becomes 14
            ' digits, which the CNPJ/CPF branch below depends on.
            Nr_CNPJ_Filial = Replace(Replace(Replace(Nr_CNPJ_Filial, ".", ""), "/", ""), "-", "")

            ' //Formato: 2011-02-07T10:32:03-03:00
            Dim Agora As Date = Busca_DataHora_Servidor(4)
            ' Date and time come from the server value, but the "zzz" offset (for example
            ' "-03:00") is taken from the local clock through Now.
            Dim Dt_Hr_Evento As String = Format(Agora, "yyyy-MM-dd") & "T" & Format(Agora, "HH:mm:ss") & Now.ToString("zzz")

            ' The sequence is fixed. Every generation for the same key therefore produces the same
            ' Id and file name, and the existing file is deleted further down before it is
            ' rewritten.
            Dim Sequencia As String = "001"
            ' For example, "ID610110" plus the 44-digit key plus "001" gives a 55-character Id,
            ' which is reused as the file name.
            Dim Id As String = "ID610110" & Chave & Sequencia
            Dim Pasta As String = My.Application.Info.DirectoryPath & "\CTe\Eventos"
            ' CreateDirectory does nothing when the folder already exists, so it is safe to call
            ' on every click.
            IO.Directory.CreateDirectory(Pasta)
            Dim Arquivo As String = Pasta & "\" & Id & ".xml"
            If IO.File.Exists(Arquivo) Then IO.File.Delete(Arquivo)

            Dim gravaXML As New XmlTextWriter(Arquivo, System.Text.Encoding.UTF8)
            gravaXML.WriteStartDocument()
            gravaXML.WriteStartElement("eventoCTe")
            ' Writing xmlns as a plain attribute on the root declares the default namespace that
            ' all child elements below inherit.
            gravaXML.WriteAttributeString("xmlns", "http://www.portalfiscal.inf.br/cte")
            gravaXML.WriteAttributeString("versao", "4.00")

            gravaXML.WriteStartElement("infEvento")
            gravaXML.WriteAttributeString("Id", Id)
            gravaXML.WriteElementString("cOrgao", CStr(Classe_NFe.UF_N(frm_Principal.st_UF.Text)))
            gravaXML.WriteElementString("tpAmb", Classe_NFe.Ambiente_NFE())
            ' Exactly 14 characters selects CNPJ. Any other length, including an empty lookup
            ' result, is written as CPF.
            If Nr_CNPJ_Filial.Length = 14 Then
                gravaXML.WriteElementString("CNPJ", Nr_CNPJ_Filial)
            Else
                gravaXML.WriteElementString("CPF", Nr_CNPJ_Filial)
            End If
            gravaXML.WriteElementString("chCTe", Chave)
            gravaXML.WriteElementString("dhEvento", Dt_Hr_Evento)
            gravaXML.WriteElementString("tpEvento", "610110")
            ' CInt("001") is 1, so nSeqEvento holds "1" while the Id keeps the padded "001".
            gravaXML.WriteElementString("nSeqEvento", CStr(CInt(Sequencia)))

            gravaXML.WriteStartElement("detEvento")
            gravaXML.WriteAttributeString("versaoEvento", "4.00")
            gravaXML.WriteStartElement("evPrestDesacordo")
            gravaXML.WriteElementString("descEvento", "Prestacao do Servico em Desacordo")
            gravaXML.WriteElementString("indDesacordoOper", "1")
            ' The same trimmed text that passed the 15-character check is what gets written.
            gravaXML.WriteElementString("xObs", Trim(txt_Justificativa.Text))

            ' Close() ends the still-open evPrestDesacordo, detEvento, infEvento and eventoCTe.
            gravaXML.Close()

            frm_Principal.st_Status.Text = "Pronto."
            MsgBox("Evento de Prestação do Serviço em Desacordo gerado em:" & vbCr & Arquivo, MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

    Private Sub FrmCteEventoPrestacaoServicoDesacordo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Cd_Sair AndAlso Not e.Shift Then Close()
    End Sub

End Class
