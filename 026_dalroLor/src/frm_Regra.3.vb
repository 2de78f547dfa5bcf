Imports System.Object
Imports System.Data.SqlClient
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Repositorio
Partial Public Class frm_Regra
    Inherits System.Windows.Forms.Form

End Class
