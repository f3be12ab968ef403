''' <summary>
''' Drives the main window and the About box as a user would. The first test picks the first
''' project, loads it, ticks "Main" and checks it. It expects exactly one report in the list and its
''' file under Documents\Migration Check\Analysis Data\TestPlant. The second shows the About box and
''' requires every control to be visible and enabled, and every one but the picture to have text.
''' Each link must span its whole label, and OK must close and dispose the box.
''' </summary>
Public Class WindowTests

    <Fact>
    Public Sub MainFormLoadsChecksAndListsTheReport()
        Dim report As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Migration Check\Analysis Data\TestPlant\Main.html"
        ' An old report is deleted first, so its presence afterwards proves this run wrote it.
        If IO.File.Exists(report) Then IO.File.Delete(report)
        UseTestProjects()
        Using form As New MainForm
            form.Show()
            CType(FindControl(form, "cboProjects"), ComboBox).SelectedIndex = 0
            CType(FindControl(form, "btnLoad"), Button).PerformClick()
            CType(FindControl(form, "lvPrograms"), ListView).FindItemWithText("Main").Checked = True
            CType(FindControl(form, "btnCheck"), Button).PerformClick()

            Assert.Equal({"Main"}, CType(FindControl(form, "lstReports"), ListBox).Items.Cast(Of String)())
            Assert.True(IO.File.Exists(report))
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AboutBoxShowsItsTextsAndLinksAndOkClosesIt()
        Dim box As New AboutBox
        box.Show()
        For Each control As Control In box.Controls
            Assert.True(control.Visible AndAlso control.Enabled, control.Name)
            If Not TypeOf control Is PictureBox Then Assert.NotEqual("", control.Text)
        Next
        For Each link As LinkLabel In {box.Controls("LinkLabel1"), box.Controls("LinkLabel2")}
            ' A first link as long as the text makes the whole label clickable.
            Assert.Equal(link.Text.Length, link.Links(0).Length)
        Next
        Assert.StartsWith("http://", box.Controls("LinkLabel2").Text)

        CType(box.Controls("OKBtn"), Button).PerformClick()
        ' A form opened with Show is disposed when it closes, so IsDisposed proves OK closed it.
        Assert.True(box.IsDisposed)
    End Sub

End Class
