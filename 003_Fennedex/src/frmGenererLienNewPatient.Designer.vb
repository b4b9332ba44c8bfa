Partial Class frmGenererLienNewPatient
    Inherits Form

    Private WithEvents txtCodeClient As TextBox
    Private WithEvents btnGenerer As Button
    Private WithEvents btnCopier As Button
    Private txtLienResultat As TextBox
    Private lblCodeClient As Label
    Private lblLienResultat As Label

End Class
