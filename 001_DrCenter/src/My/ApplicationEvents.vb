Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The start: opens the database, then the login; the main window follows it.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            open_db()
            form66.ShowDialog()
        End Sub

        ''' <summary>
        ''' Reads the main database's server and name from record 1 of datacon.stk (a ztype record,
        ''' as datacontmp.stk is for db2) and opens db (ADO, client-side cursor) and cnn to them.
        ''' </summary>
        Friend Shared Sub open_db()
            Dim ss As ztype
            Dim f As Integer = FreeFile()
            FileOpen(f, Application.Info.DirectoryPath & "\datacon.stk", OpenMode.Random, , , Len(ss))
            FileGet(f, ss, 1)
            FileClose(f)
            xsqlserver = Trim(ss.xserver)
            xsqldata = Trim(ss.xdata)
            xar_en = 1
            db = New ADODB.Connection
            db.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            db.Open("Provider=SQLOLEDB.1;Password=" & xnet_pass & ";Persist Security Info=True;User ID=sa;Initial Catalog= " & xsqldata & ";Data Source=" & xsqlserver)
            cnn = New SqlClient.SqlConnection("Data Source=" & xsqlserver & ";Initial Catalog=" & xsqldata & ";User ID=sa;Password=" & xnet_pass)
        End Sub
    End Class
End Namespace
