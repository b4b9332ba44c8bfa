' Prints a daily cash journal from the form's menu. It checks that the A4 printer exists, empties
' and refills the caisse table with the day's non-deleted care rows, reads the same rows (plus
' oldnum) into a DataTable, and sums the payments by oldnum category. The rows, filters and totals
' are then copied into form-level fields read by PrintDocument_PrintPage, along with a row index,
' per-doctor subtotals and a page counter. These counters must be zero before the first page, so
' they are reset both here and in a BeginPrint handler.
Imports C1.Win.C1FlexGrid
Imports Fennedex.PublicVar.C1FlexB

Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Drawing.Printing

Partial Public Class FrmCaisse
    Inherits System.Windows.Forms.Form

    ' ===== VARIABLES POUR IMPRESSION =====

    Private Sub MenujournalD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenujournalD.Click

        ' ===== VERIFICATION IMPRIMANTE =====
        If Not IsPrinterInstalled(PublicVar.A4Printer) Then
            ' Stops before any database work, so caisse is left untouched when the configured A4
            ' printer name is not installed.
            MsgBox("Aucune imprimante A4 sélectionnée !", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' ===== RÉCUPÉRATION DES DONNÉES POUR IMPRESSION =====
        Dim selectedDate As DateTime = TxtCaisse1.Value
        ' Filled by the second query and passed to the printing code through dtJournalToPrint.
        Dim dtJournal As New DataTable

        ' Construire la requête SQL avec les filtres
        ' D'abord insérer dans la table caisse
        PublicVar.SSQL = "
    DELETE FROM caisse;

    INSERT INTO caisse
    SELECT 
        dbo.Patient.patient,
        dbo.Soins.trt,
        dbo.Soins.vers,
        dbo.Soins.med,
        dbo.Soins.agent,
        dbo.Soins.hvers
    FROM dbo.Soins
    INNER JOIN dbo.Patient
        ON dbo.Soins.codep = dbo.Patient.code
    WHERE soins.dates = @date
    AND soins.del = 0"

        ' The doctor and agent filters are added only when their boxes are non-empty. The
        ' parameters below use the same tests, so each placeholder in the SQL text has a matching
        ' parameter.
        If TxtCaisse2.Text <> "" Then PublicVar.SSQL &= " AND soins.med = @med"
        If TxtCaisse3.Text <> "" Then PublicVar.SSQL &= " AND soins.agent = @agent"
        PublicVar.SSQL &= " ORDER BY soins.med"

        ' Exécuter l'insertion dans la table caisse
        Using con As New SqlClient.SqlConnection(PublicVar.DataSRC)
            con.Open()
            Using cmd As New SqlClient.SqlCommand(PublicVar.SSQL, con)
                ' The date is sent as a string in the PublicVar.FDT format, not as a date value.
                cmd.Parameters.AddWithValue("@date", selectedDate.ToString(PublicVar.FDT))

                If TxtCaisse2.Text <> "" Then
                    cmd.Parameters.AddWithValue("@med", Trim(TxtCaisse2.Text))
                End If
                If TxtCaisse3.Text <> "" Then
                    cmd.Parameters.AddWithValue("@agent", Trim(TxtCaisse3.Text))
                End If

                ' Runs the DELETE and the INSERT as one batch, so caisse ends up holding only the
                ' rows that match the current filters.
                cmd.ExecuteNonQuery()
            End Using
        End Using

        ' Maintenant récupérer les données avec oldnum pour l'affichage
        PublicVar.SSQL = "
    SELECT 
        dbo.Patient.patient,
        dbo.Soins.trt,
        dbo.Soins.vers,
        dbo.Soins.med,
        dbo.Soins.agent,
        dbo.Soins.hvers,
        dbo.Soins.oldnum
    FROM dbo.Soins
    INNER JOIN dbo.Patient
        ON dbo.Soins.codep = dbo.Patient.code
    WHERE soins.dates = @date
    AND soins.del = 0"

        ' Uses the same filters as the caisse batch, so the printed rows match the rows just
        ' copied. Ordering by soins.med keeps each doctor's rows together, matching the
        ' lastMedPrinted and subTotalMed counters reset below.
        If TxtCaisse2.Text <> "" Then PublicVar.SSQL &= " AND soins.med = @med"
        If TxtCaisse3.Text <> "" Then PublicVar.SSQL &= " AND soins.agent = @agent"
        PublicVar.SSQL &= " ORDER BY soins.med"

        Using con As New SqlClient.SqlConnection(PublicVar.DataSRC)
            con.Open()
            Using cmd As New SqlClient.SqlCommand(PublicVar.SSQL, con)
                cmd.Parameters.AddWithValue("@date", selectedDate.ToString(PublicVar.FDT))

                If TxtCaisse2.Text <> "" Then
                    cmd.Parameters.AddWithValue("@med", Trim(TxtCaisse2.Text))
                End If
                If TxtCaisse3.Text <> "" Then
                    cmd.Parameters.AddWithValue("@agent", Trim(TxtCaisse3.Text))
                End If

                Using da As New SqlClient.SqlDataAdapter(cmd)
                    da.Fill(dtJournal)
                End Using
            End Using
        End Using

        ' ===== VÉRIFICATION DONNÉES =====
        If dtJournal.Rows.Count = 0 Then
            ' By this point caisse has already been emptied and refilled with nothing.
            MsgBox("Aucune opération de caisse trouvée pour cette sélection.", MsgBoxStyle.Information, "Journal de Caisse")
            Exit Sub
        End If

        ' Calculer les totaux depuis la table Soins (exclure les actes supprimés)
        PublicVar.SSQL = "
    SELECT
        ISNULL(SUM(vers), 0) AS TotalGeneral,
        ISNULL(SUM(CASE WHEN oldnum IS NULL OR oldnum = 0 THEN vers ELSE 0 END), 0) AS TotalEspeces,
        ISNULL(SUM(CASE WHEN oldnum = 1 THEN vers ELSE 0 END), 0) AS TotalCIB,
        ISNULL(SUM(CASE WHEN oldnum = 2 THEN vers ELSE 0 END), 0) AS TotalChq
    FROM Soins
    WHERE Soins.dates = @date
    AND del = 0"

        ' There is no ORDER BY here because the query returns a single aggregate row.
        If TxtCaisse2.Text <> "" Then PublicVar.SSQL &= " AND soins.med = @med"
        If TxtCaisse3.Text <> "" Then PublicVar.SSQL &= " AND soins.agent = @agent"

        ' oldnum NULL or 0 counts as cash, 1 as CIB and 2 as cheque. Any other value is counted
        ' only in the general total. Example: vers 100 with oldnum NULL, 50 with oldnum 1 and 30
        ' with oldnum 3 give General 180, Especes 100, CIB 50 and Chq 0.
        Dim totalGen As Decimal = 0
        Dim totalEsp As Decimal = 0
        Dim totalCib As Decimal = 0
        Dim totalChq As Decimal = 0

        Using con As New SqlClient.SqlConnection(PublicVar.DataSRC)
            con.Open()
            Using cmd As New SqlClient.SqlCommand(PublicVar.SSQL, con)
                cmd.Parameters.AddWithValue("@date", selectedDate.ToString(PublicVar.FDT))
                If TxtCaisse2.Text <> "" Then cmd.Parameters.AddWithValue("@med", Trim(TxtCaisse2.Text))
                If TxtCaisse3.Text <> "" Then cmd.Parameters.AddWithValue("@agent", Trim(TxtCaisse3.Text))

                Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    ' ISNULL turns an empty sum into 0, so the conversions never receive DBNull.
                    ' If no row is read, the totals stay 0.
                    If reader.Read() Then
                        totalGen = Convert.ToDecimal(reader("TotalGeneral"))
                        totalEsp = Convert.ToDecimal(reader("TotalEspeces"))
                        totalCib = Convert.ToDecimal(reader("TotalCIB"))
                        totalChq = Convert.ToDecimal(reader("TotalChq"))
                    End If
                End Using
            End Using
        End Using

        ' ===== ROUTAGE VERS IMPRESSION =====
        Try
            ' PrintPage only receives the sender and the page event arguments, so the data reaches
            ' it through these form fields.
            dtJournalToPrint = dtJournal
            dateCaissePrint = selectedDate
            agentPrint = Trim(TxtCaisse3.Text)
            medecinPrint = Trim(TxtCaisse2.Text)
            totalGenPrint = totalGen
            totalEspPrint = totalEsp
            totalCibPrint = totalCib
            totalChqPrint = totalChq

            currentPrintingRowIndex = 0 ' IMPORTANT: réinitialiser pour PrintPage
            subTotalMed = 0
            subTotalMedEsp = 0
            subTotalMedCib = 0
            subTotalMedChq = 0
            lastMedPrinted = ""
            printingPageNumber = 0

            Dim printDoc As New PrintDocument()
            printDoc.PrinterSettings.PrinterName = PublicVar.A4Printer
            printDoc.DocumentName = "Journal_Caisse_" & selectedDate.ToString("yyyyMMdd")
            ' PaperSize uses hundredths of an inch: 827 x 1169 is 8.27 x 11.69 inches, which is
            ' A4. Each margin is 0.4 inch.
            printDoc.DefaultPageSettings.PaperSize = New PaperSize("A4", 827, 1169)
            printDoc.DefaultPageSettings.Margins = New Margins(40, 40, 40, 40)

            ' Handler BeginPrint pour réinitialiser les compteurs avant chaque impression
            AddHandler printDoc.BeginPrint, Sub(s, ev)
                                                ' BeginPrint fires each time a print job starts on
                                                ' this document, so the row index and subtotals
                                                ' restart from zero for every job.
                                                currentPrintingRowIndex = 0
                                                subTotalMed = 0
                                                subTotalMedEsp = 0
                                                subTotalMedCib = 0
                                                subTotalMedChq = 0
                                                lastMedPrinted = ""
                                                printingPageNumber = 0
                                            End Sub

            AddHandler printDoc.PrintPage, AddressOf PrintDocument_PrintPage
            ' Print raises BeginPrint, then calls PrintPage again and again while it sets
            ' HasMorePages to True.
            printDoc.Print()
        Catch ex As Exception
            ' Only errors raised while setting up or sending the print job land here. The database
            ' calls above are outside this Try.
            MsgBox("Erreur lors de l'impression :" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub


End Class
