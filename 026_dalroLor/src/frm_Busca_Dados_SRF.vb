' The form is built in code in its constructor, with no designer layout. Consultar clears _pessoa
' and disables Confirmar before each lookup, and enables Confirmar again only when the service
' returns a person, so Confirmar copies the result of the last successful lookup. A CNPJ found in
' TBL_ENTIDADES closes the form at once without calling the service. Confirmar, Sair and the
' already-registered path all end by closing the form, and the caller acts on whatever was
' written.
Imports System.Reflection
Imports Mivorio.Empresarial.Negocios.Faturamento.Enums

''' <summary>
''' Looks a CNPJ up for the registration screen that opened it (frm_Nome: customers, simplified
''' customers or suppliers), through the CNPJ lookup the program has (BigDataServico, as
''' frmBuscaCNPJReceitaWS). A CNPJ already registered gives its entity code in Codigo_Pesquisado,
''' so the caller loads it; otherwise Confirmar writes the name, trade name, address, e-mail
''' and CNPJ into the caller's fields of the same names, for the new record.
''' </summary>
Public Class frm_Busca_Dados_SRF
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Consultar As New ToolStripButton With {.Name = "btn_Consultar", .Text = "Consultar"}
    Friend WithEvents btn_Confirmar As New ToolStripButton With {.Name = "btn_Confirmar", .Text = "Confirmar", .Enabled = False}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend txt_CNPJ As New TextBox With {.Name = "txt_CNPJ", .Width = 160}
    Friend lbl_Origem As New Label With {.Name = "lbl_Origem", .AutoSize = True}
    Friend lbl_Nome As New Label With {.Name = "lbl_Nome", .AutoSize = True}
    Friend lbl_Fantasia As New Label With {.Name = "lbl_Fantasia", .AutoSize = True}
    Friend lbl_Endereco As New Label With {.Name = "lbl_Endereco", .AutoSize = True}

    ''' <summary>
    ''' Holds the person from the last successful Consultar. It is Nothing before the first lookup
    ''' and again at the start of every new attempt, and btn_Confirmar_Click checks for that before
    ''' copying.
    ''' </summary>
    Private _pessoa As Mivorio.Empresarial.IntegracaoBigData.Entidades.RetornosPessoa.Pessoa

    Public Sub New(ByVal cnpj As String, ByVal tipoImportacao As EReceitaGovImportacaoCnpj)
        Me.Name = "frm_Busca_Dados_SRF"
        Me.Text = "Importar Dados do CNPJ"
        Me.ClientSize = New Size(640, 200)
        ' A Nothing cnpj becomes empty text, so the digit filter in Consultar always has a string
        ' to read.
        txt_CNPJ.Text = If(cnpj, "")
        ' Only this label depends on the import type; Consultar calls the same lookup service for
        ' both.
        lbl_Origem.Text = If(tipoImportacao = EReceitaGovImportacaoCnpj.SefazRS, "SEFAZ RS", "Receita Federal")
        Dim Campos = Painel_Campos(Me)
        Linha_Tela(Campos, "Consulta", lbl_Origem)
        Linha_Tela(Campos, "CNPJ", txt_CNPJ)
        Linha_Tela(Campos, "Razão Social", lbl_Nome)
        Linha_Tela(Campos, "Nome Fantasia", lbl_Fantasia)
        Linha_Tela(Campos, "Endereço", lbl_Endereco)
        Barra_Botoes(Me, btn_Consultar, btn_Confirmar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub btn_Consultar_Click(sender As Object, e As EventArgs) Handles btn_Consultar.Click
        Try
            ' Cleared first so that a failed or abandoned lookup cannot leave the previous person
            ' ready for Confirmar.
            _pessoa = Nothing
            btn_Confirmar.Enabled = False
            ' Keeps only the digits. For example, "12.345/6-7" becomes "1234567", the same form
            ' the query below produces from stored numbers.
            Dim Numero As String = New String(txt_CNPJ.Text.Where(Function(c) Char.IsDigit(c)).ToArray())
            ' An entry with no digits does nothing, and Confirmar stays disabled.
            If Numero = "" Then Exit Sub

            ' A CNPJ already registered is loaded by the caller instead of imported again.
            Dim Existente As Object = Busca_Valor_Parametros("SELECT TOP 1 CD_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE REPLACE(REPLACE(REPLACE(NR_CPFCNPJ, '.', ''), '/', ''), '-', '') = ?", Numero)
            ' The query strips '.', '/' and '-' from stored numbers, so masked and unmasked
            ' records both match the digit string. IsNumeric is False when no row came back, which
            ' sends control on to the service.
            If IsNumeric(Existente) Then
                MsgBox("CNPJ já Cadastrado. O Cadastro Existente será Carregado.", MsgBoxStyle.Information, My.Application.Info.Title)
                ' Nothing is copied into the caller on this path, and the form closes with only
                ' the entity code set.
                Codigo_Pesquisado = CLng(Existente)
                Me.Close()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Consultando CNPJ."
            ' DoEvents lets the status text paint before the service call runs on this thread.
            Application.DoEvents()
            Dim Resultado = New Mivorio.Empresarial.Negocios.Integracoes.BigData.BigDataServico().BuscarPessoaRequisicao(Numero)
            frm_Principal.st_Status.Text = "Pronto."
            ' A null result, a failed one and one without a person are all handled the same way.
            ' The labels keep their earlier text, but Confirmar stays disabled.
            If Resultado Is Nothing OrElse Not Resultado.Sucesso OrElse Resultado.Pessoa Is Nothing Then
                MsgBox("Requisição não localizada com os dados informados!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            _pessoa = Resultado.Pessoa
            lbl_Nome.Text = _pessoa.Nome
            lbl_Fantasia.Text = _pessoa.Fantasia
            ' Example: street "X", number "10", empty complement, district "Y" and CEP "01000-000"
            ' show as "X, 10  - Y - CEP 01000-000". There are two spaces where the complement is
            ' empty.
            lbl_Endereco.Text = String.Format("{0}, {1} {2} - {3} - CEP {4}", _pessoa.Logradouro, _pessoa.Numero, _pessoa.Complemento, _pessoa.Bairro, _pessoa.Cep)
            btn_Confirmar.Enabled = True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Writes the value into the calling screen's text box of that name, when it has one.</summary>
    Private Shared Sub Preencher(ByVal Chamador As Form, ByVal Campo As String, ByVal Valor As String)
        ' The True argument searches nested containers too, so fields inside panels or tabs are
        ' found. The first match takes the value, and a name the caller lacks is skipped without
        ' error.
        Dim Encontrados As Control() = Chamador.Controls.Find(Campo, True)
        If Encontrados.Length > 0 Then Encontrados(0).Text = If(Valor, "")
    End Sub

    Private Sub btn_Confirmar_Click(sender As Object, e As EventArgs) Handles btn_Confirmar.Click
        Try
            If _pessoa Is Nothing Then Exit Sub
            ' The caller is matched by the name held in frm_Nome. If no open form has that name,
            ' nothing is copied, but the form still closes below.
            Dim Chamador As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = frm_Nome)
            If Chamador IsNot Nothing Then
                Preencher(Chamador, "txt_Entidade", _pessoa.Nome)
                ' An empty trade name falls back to the company name.
                Preencher(Chamador, "txt_Fantasia", If(String.IsNullOrEmpty(_pessoa.Fantasia), _pessoa.Nome, _pessoa.Fantasia))
                Preencher(Chamador, "txt_Endereco", _pessoa.Logradouro)
                Preencher(Chamador, "txt_Bairro", _pessoa.Bairro)
                ' The CEP is written as digits only; for example, "01000-000" becomes "01000000".
                Preencher(Chamador, "txt_CEP", New String(If(_pessoa.Cep, "").Where(Function(c) Char.IsDigit(c)).ToArray()))
                ' A number of "S/N" or an empty one is written as "0".
                Preencher(Chamador, "txt_Numero", If(_pessoa.Numero = "S/N" OrElse String.IsNullOrEmpty(_pessoa.Numero), "0", _pessoa.Numero))
                Preencher(Chamador, "txt_Complemento", _pessoa.Complemento)
                Preencher(Chamador, "txt_Email", _pessoa.Email)
                ' The CNPJ is copied as it stands in the text box, mask included, not the digit
                ' string used for the lookup.
                Preencher(Chamador, "txt_NrCNPJ", txt_CNPJ.Text)
            End If
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
