''' <summary>
''' Controls and layout are in frmSummary.Designer.vb; the summary box is read-only.
''' </summary>
Public Class frmSummary

End Class
