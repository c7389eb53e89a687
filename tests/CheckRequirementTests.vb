''' <summary>
''' Tests frmChkReq against the usbdevices.ini table that USB_Serial reads. Drive E: has all five
''' keys and F: lacks serial and prod. Values takes the third column of the seven result rows.
''' </summary>
Public Class CheckRequirementTests
    Inherits HostFiles

    Private Shared Function Values(ByVal frm As frmChkReq) As IEnumerable(Of String)
        Return frm.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text)
    End Function

    <Fact>
    Public Sub CheckRequirement_ShowsTheDescriptorWithPassOrFailAndRefusesABlankLetter()
        Put("usbdevices.ini", "[E:]" & vbLf & "vid=0781" & vbLf & "pid=5567" & vbLf & "serial=4C53" & vbLf & "manu=SanDisk" & vbLf & "prod=Cruzer" & vbLf & _
                              "[F:]" & vbLf & "vid=090C" & vbLf & "pid=1000" & vbLf & "manu=Generic" & vbLf)
        CurrDriveLetter = "E:\"
        OpenLanguage()

        Using dlg As New Dialogs(), frm As New frmChkReq
            frm.Show()
            ' The first tick checks the launcher's own drive.
            WaitFor(Function() Not frm.Timer1.Enabled AndAlso frm.ListView1.Items.Count = 7)
            Assert.Equal({"5567", "0781", "4C53", "SanDisk", "Cruzer", "", "Pass"}, Values(frm))
            Assert.Equal(0, frm.ListView1.Items(6).StateImageIndex)

            frm.txtDrive.Text = "F"
            frm.cmdCheck.PerformClick()
            ' F: has no serial or product, so those rows are blank, the verdict is Fail and the
            ' state image becomes 1 instead of 0.
            Assert.Equal({"1000", "090C", "", "Generic", "", "", "Fail"}, Values(frm))
            Assert.Equal(1, frm.ListView1.Items(6).StateImageIndex)

            frm.txtDrive.Text = ""
            frm.cmdCheck.PerformClick()
            ' A blank letter is refused with a message, and the result list is cleared.
            Assert.Equal({"Invalid USB Drive letter."}, dlg.Seen)
            Assert.Empty(frm.ListView1.Items)
        End Using
    End Sub
End Class
