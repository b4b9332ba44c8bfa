Partial Class FrmConeBeam
    Inherits System.Windows.Forms.Form

    ' Controles
    Private ReadOnly pb3D As New ZoneImage
    Private ReadOnly pbAx As New ZoneImage
    Private ReadOnly pbCo As New ZoneImage
    Private ReadOnly pbSa As New ZoneImage
    Private ReadOnly lblInfo As New Label
    Private ReadOnly lblEtat As New Label
    Private ReadOnly pgb As New ProgressBar
    Private ReadOnly cboMode As New ComboBox
    Private ReadOnly tbSeuil As New TrackBar
    Private ReadOnly tbNiveau As New TrackBar
    Private ReadOnly tbLargeur As New TrackBar
    Private ReadOnly tmr As New Timer

End Class
