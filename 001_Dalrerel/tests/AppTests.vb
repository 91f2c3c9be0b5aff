Imports System.IO
Imports Autodesk.Revit.UI
Imports Dalrerel

Public Class AppTests

    <Fact>
    Public Sub Startup_BuildsTheRibbonAndTheFolders()
        Dim application As New UIControlledApplication()

        Assert.Equal(Result.Succeeded, New rvtAppKernel().OnStartup(application))

        Dim panel As RibbonPanel = Assert.Single(application.GetRibbonPanels())
        Assert.Equal("Dalrerel", panel.Name)
        Dim buttons = panel.GetItems().OfType(Of PushButton)().Select(Function(b) b.Name & "=" & b.ClassName)
        ' Assert.Equal compares the sequences in order, so FisaTG must come before TGCR, and each
        ' button must name its command class in full.
        Assert.Equal({"FisaTG=Dalrerel.FisaTG", "TGCR=Dalrerel.TGCR"}, buttons)
        Dim combo As ComboBox = panel.GetItems().OfType(Of ComboBox)().Single()
        ' HideDebug is item 0 and the current item after startup; the debug test below relies on
        ' ShowDebug being item 1.
        Assert.Equal({"HideDebug", "ShowDebug"}, combo.GetItems().Select(Function(m) m.Name))
        Assert.Equal("HideDebug", combo.Current.Name)

        ' The folders are checked under %LOCALAPPDATA%\Dalrerel, so startup writes into the
        ' profile of whoever runs the tests.
        Dim appData As String = Path.Combine(Environment.GetEnvironmentVariable("LOCALAPPDATA"), "Dalrerel")
        Assert.True(Directory.Exists(Path.Combine(appData, "INI")))
        Assert.True(Directory.Exists(Path.Combine(appData, "SCR")))
    End Sub

    <Fact>
    Public Sub Startup_RefusesTheDemoMode()
        ' kerDemo is shared module state; the Finally puts it back so that later tests start up
        ' normally.
        kerDemo = True
        Try
            Assert.Equal(Result.Failed, New rvtAppKernel().OnStartup(New UIControlledApplication()))
        Finally
            kerDemo = False
        End Try
    End Sub

    <Fact>
    Public Sub DebugCombo_ShowsAndHidesTheDebugForm()
        Dim application As New UIControlledApplication()
        Call New rvtAppKernel().OnStartup(application)
        Dim combo As ComboBox = application.GetRibbonPanels()(0).GetItems().OfType(Of ComboBox)().Single()
        ' kerDebug is set only for the combo changes and is restored in Finally, as kerDemo is
        ' above.
        kerDebug = True
        Try
            combo.Current = combo.GetItems()(1)
            Assert.True(frmDebug.Visible)
            combo.Current = combo.GetItems()(0)
            Assert.False(frmDebug.Visible)
        Finally
            kerDebug = False
        End Try
    End Sub

    <Fact>
    Public Sub DuctList_GoesPastARectangularDuct()
        ' The listing must carry on past the rectangular duct: both the error on its diameter and
        ' the listing's dialog have to appear.
        Dim output As String = OutputOf(Sub() ListInstanceDuct(OpenModel()))

        Assert.Contains("TaskDialog: duct | 2", output)
        Assert.Contains("Erreur lors de la lecture du diamètre", output)
    End Sub

    <Fact>
    Public Sub FolderSize_CountsPastTwoGigabytes()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        Try
            ' A sparse file: its length counts, and it takes no room on the disk.
            Using big As New FileStream(Path.Combine(folder, "sub", "big.bin"), FileMode.Create)
                ' 3 GiB is 3,221,225,472 bytes, past Int32.MaxValue (2,147,483,647), so the total
                ' must be kept as a Long; adding the 3 bytes of a.txt gives 3,221,225,475, and
                ' since big.bin sits in sub, subfolders must be counted too.
                big.SetLength(3L * 1024 * 1024 * 1024)
            End Using
            File.WriteAllText(Path.Combine(folder, "a.txt"), "abc")

            Assert.Equal(3L * 1024 * 1024 * 1024 + 3, kerFileSizeDirectory(folder))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
