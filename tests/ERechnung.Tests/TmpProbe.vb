Public Class TmpProbe
    <Fact>
    Public Sub Shots()
        Dim SavedDb = Functions.GetVBSetting(Functions.GetRegKeyAccessDatabase())
        Dim SavedV = Functions.GetVBSetting(Functions.GetRegKeyDatabaseVersion())
        Dim Folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Folder)
        Dim FileName = Path.Combine(Folder, "E_Rechnung.accdb")
        Dim c As New CreateAccessDatabase With {.AccessDatabaseFilename = FileName}
        Assert.True(c.CreateDatabase(), c.ErrorMessage)
        Functions.WriteVBSettings(Functions.GetRegKeyAccessDatabase(), FileName)
        For Each f As Form In {New frmClients(), New frmClient(), New frmBankAccounts(), New frmBankAccount()}
            f.Show()
            For i = 1 To 20 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
            Using b As New Drawing.Bitmap(f.Width, f.Height)
                f.DrawToBitmap(b, New Drawing.Rectangle(0, 0, f.Width, f.Height))
                b.Save("/tmp/shot_" & f.Name & ".png", Drawing.Imaging.ImageFormat.Png)
            End Using
            f.Close()
        Next
        Functions.WriteVBSettings(Functions.GetRegKeyAccessDatabase(), SavedDb)
        If SavedV = "" Then Functions.DeleteVBSetting(Functions.GetRegKeyDatabaseVersion()) Else Functions.WriteVBSettings(Functions.GetRegKeyDatabaseVersion(), SavedV)
    End Sub
End Class
