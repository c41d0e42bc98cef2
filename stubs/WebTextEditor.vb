' Stand-in for the WebTextEditor control, which no registry here serves: its callers use Text only,
' and ASP.NET's TextBox does that work.
Namespace Infragistics.Web.UI.EditorControls

    Public Class WebTextEditor
        Inherits System.Web.UI.WebControls.TextBox
    End Class

End Namespace
