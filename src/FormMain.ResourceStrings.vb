Imports Calbezo.Reporting
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form
    Implements IPrintParent
#Region "Resource Strings"
#End Region


End Class
