Imports System.Environment
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.IO.Ports
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

End Class
