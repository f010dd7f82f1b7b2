Option Strict Off
Option Explicit On
Imports System.Text
Imports Microsoft.Win32
Module Module3

    'DSN constant values, you can use the
    'vbAPINull value for the Null value
    Const vbAPINull As Int32 = 0
    'The long value for creating a new DSN
    Const ODBC_ADD_DSN As Int16 = 1

    'Declare the API
    Declare Unicode Function SQLConfigDataSourceW Lib "ODBCCP32.dll" _
    (ByVal hwndParent As Integer, _
    ByVal fRequest As Integer, _
    ByVal lpszDriver As String, _
    ByVal lpszAttributes As String) _
    As Integer

    ''' <summary>
    ''' Registers the "clinic" system DSN for the SQL Server driver, then sets LastUser under its
    ''' ODBC.INI key. On failure it shows a message and writes nothing to the registry.
    ''' </summary>
    Sub crt_dsn()
        ' Use a StringBuilder Class to create the
        'string of connection parameters because it
        'allows the two first characters to be NULL
        'as required by specifications.
        Dim System_String As System.Text.StringBuilder = New System.Text.StringBuilder
		' Logs the configured values before they are trimmed.
		write_log("clinic ---3 " + xsqlserver)
		write_log("clinic ---3 " + xsqldata)

        Dim Params As String, Params2 As String
        Dim ret As Integer
        Dim ServerName As String
        Dim Description As String
        Dim DSN As String
        Dim DataDirectory As String
        Dim driver As String

        'Assign a valid server name, in this case,
        'the local server.
        ServerName = Trim(xsqlserver)
        DSN = "clinic"
        driver = "SQL Server"


        'Assign some data for the DSN
        'as a description

        DataDirectory = Trim(xsqldata)
        Description = "ana_data_xx"

        ' Set the value for the DSN entry
        System_String.Append("SERVER=")
        System_String.Append(ServerName)
        System_String.Append(Chr(0))
        System_String.Append("DSN=")
        System_String.Append(DSN)
        System_String.Append(Chr(0))
        System_String.Append("DESCRIPTION=")
        System_String.Append(Description)
        System_String.Append(Chr(0))
        System_String.Append("DATABASE=")
        System_String.Append(DataDirectory)
        System_String.Append(Chr(0))
        System_String.Append("TRUSTED_CONNECTION=NO")
        System_String.Append(Chr(0))

        Params = System_String.ToString
        ' Each key=value pair ends in Chr(0), and the terminator added during marshalling makes
        ' the double null the API expects. Example: server "srv" and database "db" give
        ' "SERVER=srv\0DESCRIPTION=clinic\0DSN=clinic\0DATABASE=db\0TRUSTED_CONNECTION=NO\0".
        Params2 = "SERVER=" & ServerName & Chr(0)
        Params2 = Params2 & "DESCRIPTION=" & DSN & Chr(0)
        Params2 = Params2 & "DSN=" & DSN & Chr(0)
        Params2 = Params2 & "DATABASE=" & DataDirectory & Chr(0)
        ' NO selects SQL Server login over Windows authentication. Request 4 adds a system DSN.
        Params2 = Params2 & "TRUSTED_CONNECTION=NO" & Chr(0)

        'Create the system DSN
        ret = SQLConfigDataSourceW(vbAPINull, _
        4, _
        driver, _
        Params2)

        'Check for error creating the DSN
        If ret <> 1 Then
            ' The API returns 1 on success and 0 on failure.
            MsgBox("Error with creating " & DSN)
            Exit Sub
        End If


        ' Create the key of REGISTRY for user by this DSN
        Dim regCurrU As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine

        ' OpenSubKey returns Nothing for a missing key, so this chain depends on the DSN key
        ' created above. The last key is opened writable, which needs write access to
        ' HKEY_LOCAL_MACHINE.
        Dim regKey1 As Microsoft.Win32.RegistryKey = regCurrU.OpenSubKey("SOFTWARE")
        Dim regKey2 As Microsoft.Win32.RegistryKey = regKey1.OpenSubKey("ODBC")
        Dim regKey3 As Microsoft.Win32.RegistryKey = regKey2.OpenSubKey("ODBC.INI")
        Dim softkey As Microsoft.Win32.RegistryKey = regKey3.OpenSubKey(DSN, True)

        softkey.SetValue("LastUser", "SampleUser")

    End Sub
End Module
