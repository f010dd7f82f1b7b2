' The modal windows that down_updatep, new_upload, upload_file and upload_fileN show: when shown, each does the
' transfer its caller names with the P* values through FtpSyncService's own functions, sets xresult and closes.
Friend Module TransferValues
    Public PFtpLink, pCompleteLocalPath, pnew_name, pUName, pPWD, Pext As String
    Public xresult As Boolean
End Module

Public Class downForm
    Inherits System.Windows.Forms.Form
    Protected Overrides Sub OnShown(e As EventArgs)
        Try
            xresult = New FtpSyncService().down_updl(pnew_name, pCompleteLocalPath, PFtpLink, pUName, pPWD)
        Catch
            xresult = False
        End Try
        Close()
    End Sub
End Class

Public Class fast_up
    Inherits System.Windows.Forms.Form
    Protected Overrides Sub OnShown(e As EventArgs)
        xresult = New FtpSyncService().fast_upload2(PFtpLink, pCompleteLocalPath, pnew_name, pUName, pPWD)
        Close()
    End Sub
End Class

Public Class uploade_f
    Inherits System.Windows.Forms.Form
    Protected Overrides Sub OnShown(e As EventArgs)
        xresult = New FtpSyncService().fast_uploadf(PFtpLink, pCompleteLocalPath, pnew_name & Pext, pUName, pPWD)
        Close()
    End Sub
End Class

Public Class uploade_fn
    Inherits System.Windows.Forms.Form
    Protected Overrides Sub OnShown(e As EventArgs)
        Try
            xresult = New FtpSyncService().uploadFileUsingFTP(PFtpLink, pCompleteLocalPath, pnew_name, pUName, pPWD)
        Catch
            xresult = False
        End Try
        Close()
    End Sub
End Class
