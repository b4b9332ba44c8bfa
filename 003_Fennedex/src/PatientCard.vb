Imports System.ComponentModel
Imports DevComponents.DotNetBar

Public Class PatientCard
    ''' <summary>
    ''' InitializeComponent creates lblName, lblID and the other labels, so it has to run before any
    ''' property below or SetNbSoins touches them.
    ''' </summary>
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' N'ajoutez aucune initialisation après l'appel InitializeComponent().
        If Not DesignMode Then
            If LicenseManager.UsageMode = LicenseUsageMode.Designtime Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives the card a fixed 1450 by 140 size with PanelMain filling it in white. The name is
    ''' large dark bold, the ID is blue bold, the four detail labels are grey 10-point, and the care
    ''' count is bold.
    ''' </summary>
    Private Sub SetupUI()
        Me.Width = 1450
        Me.Height = 140
        Me.BackColor = Color.Transparent

        PanelMain.BackColor = Color.White
        PanelMain.Dock = DockStyle.Fill

        lblName.Font = New Font("Segoe UI", 13, FontStyle.Bold)
        lblName.ForeColor = Color.FromArgb(30, 30, 30)

        lblID.Font = New Font("Segoe UI", 10, FontStyle.Bold)
        lblID.ForeColor = Color.FromArgb(0, 120, 215)

        lblAge.Font = New Font("Segoe UI", 10)
        lblPhone.Font = New Font("Segoe UI", 10)
        lblCity.Font = New Font("Segoe UI", 10)
        lblCreated.Font = New Font("Segoe UI", 10)

        lblAge.ForeColor = Color.Gray
        lblPhone.ForeColor = Color.Gray
        lblCity.ForeColor = Color.Gray
        lblCreated.ForeColor = Color.Gray

        lblSoins.Font = New Font("Segoe UI", 10, FontStyle.Bold)
    End Sub

    ' PROPRIETES POUR REMPLIR LES CHAMPS
    Public Property PatientName As String
        Get
            Return lblName.Text
        End Get
        Set(value As String)
            lblName.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Each setter decorates the value before showing it, and each getter returns the label text as
    ''' shown. Setting PatientID to "42" and reading it back gives "#42", not "42".
    ''' </summary>
    Public Property PatientID As String
        Get
            Return lblID.Text
        End Get
        Set(value As String)
            lblID.Text = "#" & value
        End Set
    End Property

    Public Property Age As String
        Get
            Return lblAge.Text
        End Get
        Set(value As String)
            ' The value is appended as given with no numeric check, so "30" shows "30 ans".
            lblAge.Text = value & " ans"
        End Set
    End Property

    Public Property Telephone As String
        Get
            Return lblPhone.Text
        End Get
        Set(value As String)
            lblPhone.Text = value
        End Set
    End Property

    Public Property Ville As String
        Get
            Return lblCity.Text
        End Get
        Set(value As String)
            lblCity.Text = value
        End Set
    End Property

    Public Property DateCreation As String
        Get
            Return lblCreated.Text
        End Get
        Set(value As String)
            ' The date string is shown exactly as passed, after "Créé le ", so its format is
            ' chosen by the caller.
            lblCreated.Text = "Créé le " & value
        End Set
    End Property

    ''' <summary>
    ''' Zero shows "Aucun soin" in red on pale red. Any other count, negative included, shows green
    ''' text such as "3 soin(s)" on pale green.
    ''' </summary>
    Public Sub SetNbSoins(nb As Integer)
        If nb = 0 Then
            lblSoins.Text = "Aucun soin"
            lblSoins.BackColor = Color.FromArgb(255, 235, 235)
            lblSoins.ForeColor = Color.Red
        Else
            lblSoins.Text = nb & " soin(s)"
            lblSoins.BackColor = Color.FromArgb(230, 255, 230)
            lblSoins.ForeColor = Color.Green
        End If
    End Sub

End Class
