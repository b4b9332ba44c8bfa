' Rules the acts and invoices rest on (Module1), through the SQL Server stand-in's database.
Public Class DbRulesTests
    <Fact>
    Sub TariffOfThePatientsGroup_ElseTarif0()
        ' Conv is emptied so that only the one group row inserted next decides which tariff column
        ' a patient's group selects.
        TestDb.Q("DELETE FROM Conv")
        TestDb.Q("INSERT INTO Conv (ST1, ST2) VALUES ('GRP A', 'GRP TARIF')")
        TestDb.Q("INSERT INTO ListSoin (soin, tarif0, tarif2) VALUES ('Soin T1', 1000, 700), ('Soin T2', 900, NULL)")
        ' The group is stored in lower case with a trailing space, yet the assertions below expect
        ' it to match ST2's 'GRP TARIF' and so take tarif2.
        Dim inGroup = TestDb.Q("INSERT INTO Patient (dateeng, patient, groupe) OUTPUT INSERTED.code VALUES (@p0, 'TARIF G', 'grp tarif ')", Today).ToString()
        Dim outside = TestDb.Q("INSERT INTO Patient (dateeng, patient, groupe) OUTPUT INSERTED.code VALUES (@p0, 'TARIF O', 'OTHER')", Today).ToString()
        Assert.Equal(700, Fennedex.Module1.TarifSoin("Soin T1", inGroup))
        ' A patient whose group is in no Conv column is priced from tarif0, here 1000.
        Assert.Equal(1000, Fennedex.Module1.SoinCout("Soin T1", outside))
        ' tarif2 is NULL for this care, so the group's price falls back to tarif0, 900.
        Assert.Equal(900, Fennedex.Module1.TarifSoin("Soin T2", inGroup))
        ' A care absent from ListSoin prices at 0 rather than raising an error.
        Assert.Equal(0, Fennedex.Module1.TarifSoin("No such care", inGroup))
    End Sub

    <Fact>
    Sub InvoiceNumbersStartAgainEachYear()
        ' Clearing last year and this year leaves the invoice inserted next as the only earlier
        ' number, so the count cannot leak in from other rows.
        TestDb.Q("DELETE FROM Fact WHERE yearf >= @p0", Today.Year - 1)
        TestDb.Q("INSERT INTO Fact (numf, yearf) VALUES (7, @p0)", Today.Year - 1)
        ' Last year's number 7 does not carry over: the first invoice of the current year is 1.
        Assert.Equal(1, CInt(Fennedex.Module1.LoadNewFact()))
        Fennedex.Module1.SaveFact(3, Today.ToString("yyyy-MM-dd"), "", "", "F3")
        ' With invoice 3 saved this year, the next number is the highest plus one, 4, not a count
        ' of the year's rows, which would give 2.
        Assert.Equal(4, CInt(Fennedex.Module1.LoadNewFact()))
    End Sub

    ' A query that cannot reach the server hands its own error to the caller, not one of the previous reader.
    <Fact>
    Sub UnreachableServerGivesTheConnectionError()
        ' Port 1 on the loopback address has no server, so opening the connection fails.
        Fennedex.PublicVar.DataSRC = "Data Source=127.0.0.1,1;Initial Catalog=G5;User ID=sa;Password=x"
        Try
            Assert.Throws(Of System.Data.SqlClient.SqlException)(Function() Fennedex.Module1.PatExist(1))
        Finally
            ' Called in Finally so that it runs even when the assertion fails, before any later
            ' test reads DataSRC.
            TestDb.Init()
        End Try
    End Sub
End Class
