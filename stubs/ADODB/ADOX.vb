' Stand-in for ADOX (ADO Extensions for DDL and Security): Catalog.Create, which part 2's export calls with a
' Microsoft.Jet.OLEDB.4.0 connection string to make an Access (.mdb) file. No Jet provider exists here, so Create
' fails with ADO's error for a missing provider; the caller catches it and writes it to its log.
Namespace ADOX

    Public Class Catalog
        Public Sub Create(ByVal ConnectString As String)
            Throw New InvalidOperationException("Provider cannot be found. It may not be properly installed.")
        End Sub
    End Class

End Namespace
