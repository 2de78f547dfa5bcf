' Builds a fresh jalneMex.Conexao filled with the main form's session display values, this form's
' connection and login values, and the report database target, for use by boleto remittance code.
Imports jalneMex
Imports jalneMex.Bibliotecas_UTIL

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call creates a new object, so values are read at call time and later changes are not
    ''' reflected in earlier results.
    ''' </summary>
    Public Function conexaoBoleto() As jalneMex.Conexao
        conexaoBoleto = New jalneMex.Conexao
        With conexaoBoleto
            .Ds_Usuario = frm_Principal.st_Usuario.Text
            .Ds_Periodo = frm_Principal.st_Periodo.Text
            .Ds_UF = frm_Principal.st_UF.Text
            ' The status element itself is passed, not its text as for the fields above.
            .st_Status_Principal = frm_Principal.st_Status
            .Tag_Exportacao = ""
            .frm_Pai_Principal = frm_Principal
            .CnBanco_Principal = CnBanco
            .CnBanco_Log_Principal = CnBanco_Log
            .X_Database_Log_Principal = X_Database_Log
            .Codigo_Empresa_Principal = Codigo_Empresa
            .Codigo_Filial_Principal = Codigo_Filial
            .Codigo_Usuario_Principal = Codigo_Usuario
            .ErrorProvider_Principal = frm_Principal.ErrorProvider
            .img_Menus_Principal = frm_Principal.img_Menus
            .sta_Menu_Principal = frm_Principal.sta_Menu
            .Loading_Principal = frm_Principal.Loading
            .User_DB_Principal = User_DB
            .Senha_DB_Principal = Senha_DB
            ' The report-specific database and server names fill the general database and server
            ' properties.
            .Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
            .Ds_Server_Name_Principal = Ds_ServerName_Relatorio
            .frm_Chamou_Principal = frm_Chamou
        End With
    End Function

End Class
