' Copies a looked-up entidade record into either the supplier form (frm_Fornecedor) or the carrier
' form (frm_Transportador). Each text field that is not blank is normalised and written into the
' matching text box or label. A blank field leaves whatever that control already shows, so a
' partial record fills gaps without wiping what the user typed. After filling, each routine passes
' an empty message to Provider_Erro for a fixed set of controls on the main form's ErrorProvider.
' The two routines follow the same steps; only the supplier one also copies X_Estrangeira.
Partial Public Class frm_Busca_Dados_SEFAZ
    Inherits System.Windows.Forms.Form

    Private Sub PopulaFormularioFornecedor(ByVal entidade As entidade)

        ' The Trim test also skips a field that is Nothing, because VB's Trim returns an empty
        ' string for Nothing. The regex " +" collapses runs of the space character only, not tabs;
        ' the outer Trim then strips the ends, so "  ACME   LTDA " becomes " ACME LTDA " and then
        ' "ACME LTDA".
        If Trim(entidade.Ds_Nome) <> "" Then frm_Fornecedor.txt_Entidade.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_Nome, " +", " "))
        If Trim(entidade.Ds_Fantasia) <> "" Then frm_Fornecedor.txt_Fantasia.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_Fantasia, " +", " "))
        If Trim(entidade.Ds_CNPJ) <> "" Then frm_Fornecedor.txt_NrCNPJ.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_CNPJ, " +", " "))
        If Trim(entidade.Ds_IE) <> "" Then frm_Fornecedor.txt_IE.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_IE, " +", " "))
        If Trim(entidade.Ds_Endereco) <> "" Then frm_Fornecedor.txt_Endereco.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_Endereco, " +", " "))
        If Trim(entidade.Ds_Numero) <> "" Then frm_Fornecedor.txt_Numero.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_Numero, " +", " "))
        If Trim(entidade.Ds_Complemento) <> "" Then frm_Fornecedor.txt_Complemento.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_Complemento, " +", " "))
        If Trim(entidade.Ds_CEP) <> "" Then frm_Fornecedor.txt_CEP.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_CEP, " +", " "))
        If Trim(entidade.Ds_Bairro) <> "" Then frm_Fornecedor.txt_Bairro.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_Bairro, " +", " "))
        ' Code fields are tested with Trim but copied as they are, without collapsing or trimming,
        ' so a value such as " 3509502" keeps its leading space in the text box.
        If Trim(entidade.Cd_Cidade) <> "" Then frm_Fornecedor.txt_Cidade.Text = entidade.Cd_Cidade
        ' This must run before the UF line, which appends to the label, giving "Campinas/SP". If
        ' the city name is blank, the label keeps its old text.
        If Trim(entidade.Ds_Cidade) <> "" Then frm_Fornecedor.lbl_Cidade.Text = entidade.Ds_Cidade
        ' The UF is appended only when the city name is also present, so a record with a UF but no
        ' city never shows a bare "/SP".
        If Trim(entidade.Ds_Cidade) <> "" AndAlso Trim(entidade.Ds_UF) <> "" Then frm_Fornecedor.lbl_Cidade.Text &= "/" & entidade.Ds_UF
        If Trim(entidade.Cd_Atividade_Federal) <> "" Then frm_Fornecedor.txt_Atividade.Text = entidade.Cd_Atividade_Federal
        If Trim(entidade.Ds_Atividade_Federal) <> "" Then frm_Fornecedor.lbl_Atividade.Text = entidade.Ds_Atividade_Federal
        ' Unlike the text fields, this flag is assigned without any blank check, so it always
        ' overwrites the form's previous value.
        frm_Fornecedor.X_ESTRANGEIRA = entidade.X_Estrangeira
        If Trim(entidade.Ds_IE) <> "" Then frm_Fornecedor.txt_IE.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_IE, " +", " "))

        ' These calls run whether or not the field above was filled. txt_CEP and txt_Atividade
        ' receive no call here.
        Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txt_Fantasia, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txt_Endereco, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txt_Numero, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txt_Complemento, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txt_Bairro, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txt_IE, "", ErrorIconAlignment.MiddleLeft)

    End Sub

    ''' <summary>
    ''' Follows the same steps as the supplier routine but targets frm_Transportador. It never
    ''' touches an X_ESTRANGEIRA value, so that form keeps whatever it had.
    ''' </summary>
    Private Sub PopulaFomularioTransportador(ByVal entidade As entidade)

        ' Same normalisation as in the supplier routine: a blank or Nothing field is skipped, and
        ' runs of spaces collapse to one before the ends are trimmed.
        If Trim(entidade.Ds_Nome) <> "" Then frm_Transportador.txt_Entidade.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_Nome, " +", " "))
        If Trim(entidade.Ds_Fantasia) <> "" Then frm_Transportador.txt_Fantasia.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_Fantasia, " +", " "))
        If Trim(entidade.Ds_CNPJ) <> "" Then frm_Transportador.txt_NrCNPJ.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_CNPJ, " +", " "))
        If Trim(entidade.Ds_IE) <> "" Then frm_Transportador.txt_IE.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_IE, " +", " "))
        If Trim(entidade.Ds_Endereco) <> "" Then frm_Transportador.txt_Endereco.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_Endereco, " +", " "))
        If Trim(entidade.Ds_Numero) <> "" Then frm_Transportador.txt_Numero.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_Numero, " +", " "))
        If Trim(entidade.Ds_Complemento) <> "" Then frm_Transportador.txt_Complemento.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_Complemento, " +", " "))
        If Trim(entidade.Ds_CEP) <> "" Then frm_Transportador.txt_CEP.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_CEP, " +", " "))
        If Trim(entidade.Ds_Bairro) <> "" Then frm_Transportador.txt_Bairro.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_Bairro, " +", " "))
        If Trim(entidade.Cd_Cidade) <> "" Then frm_Transportador.txt_Cidade.Text = entidade.Cd_Cidade
        ' The label is replaced here and only appended to on the next line. A record with a blank
        ' city therefore leaves the previous label untouched, including any UF suffix from an
        ' earlier lookup.
        If Trim(entidade.Ds_Cidade) <> "" Then frm_Transportador.lbl_Cidade.Text = entidade.Ds_Cidade
        If Trim(entidade.Ds_Cidade) <> "" AndAlso Trim(entidade.Ds_UF) <> "" Then frm_Transportador.lbl_Cidade.Text &= "/" & entidade.Ds_UF
        ' Like the city code, the activity code and its description are copied verbatim once they
        ' pass the blank test.
        If Trim(entidade.Cd_Atividade_Federal) <> "" Then frm_Transportador.txt_Atividade.Text = entidade.Cd_Atividade_Federal
        If Trim(entidade.Ds_Atividade_Federal) <> "" Then frm_Transportador.lbl_Atividade.Text = entidade.Ds_Atividade_Federal
        If Trim(entidade.Ds_IE) <> "" Then frm_Transportador.txt_IE.Text = Trim(System.Text.RegularExpressions.Regex.Replace(entidade.Ds_IE, " +", " "))

        ' Same set of Provider_Erro calls as the supplier routine, each passing an empty message,
        ' aimed at the carrier form's controls.
        Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador.txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador.txt_Fantasia, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador.txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador.txt_Endereco, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador.txt_Numero, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador.txt_Complemento, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador.txt_Bairro, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador.txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Transportador.txt_IE, "", ErrorIconAlignment.MiddleLeft)

    End Sub

End Class
