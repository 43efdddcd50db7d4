Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Drawing.Printing




Partial Public Class FormPrincipal
   Inherits System.Windows.Forms.Form

End Class
