''' <summary>The public helpers that nothing in the program calls yet.</summary>
Public Class HelperTests
    ''' <summary>
    ''' Searches the menu tree depth first for an exact text match, ampersand included, and returns
    ''' the first match at any depth, or Nothing.
    ''' </summary>
    Private Shared Function Item(ByVal items As Menu.MenuItemCollection, ByVal sText As String) As MenuItem
        For Each entry As MenuItem In items
            If entry.Text = sText Then Return entry
            Dim found As MenuItem = Item(entry.MenuItems, sText)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Makes a 300 by 200 form at a fixed spot, with an empty MainMenu, and shows it so that moving
    ''' and sizing act on a visible window. The expected rectangles below are computed from these
    ''' sizes.
    ''' </summary>
    Private Shared Function TestForm() As Form
        Dim f As New Form With {.StartPosition = FormStartPosition.Manual, .Location = New Point(10, 10), .Size = New Size(300, 200), .Name = "frmHelperTest"}
        f.Menu = New MainMenu()
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub WindowMenuCentersSizesDocksAndCornersItsForm()
        Ui.Run(Sub()
                   Dim f As Form = TestForm()
                   ' The working area that every expected position below is measured from.
                   Dim area As Rectangle = Screen.GetWorkingArea(Rectangle.Empty)
                   Dim builder As New BGLocLocLoc
                   ' Arrange items are left out; dock, size and corner items are built, and the
                   ' Window menu becomes the first top-level item.
                   builder.BuildWindowMenu(f, f.Menu, BGLocLocLoc.eWinBuildArrange.NoBuild, BGLocLocLoc.eWinBuildDock.Build, BGLocLocLoc.eWinBuildSize.Build, BGLocLocLoc.eWinBuildCorner.Build)
                   Assert.Equal("&Window", f.Menu.MenuItems(0).Text)
                   Item(f.Menu.MenuItems, "&Center").PerformClick()
                   ' Centering halves with integer division: in a 1024 by 768 area at the origin,
                   ' a 300 by 200 form goes to (362, 284).
                   Assert.Equal(New Point(area.Left + (area.Width - 300) \ 2, area.Top + (area.Height - 200) \ 2), f.Location)
                   Item(f.Menu.MenuItems, "&640x480 [VGA]").PerformClick()
                   ' Choosing the VGA size also centers the form, so the expected rectangle is a
                   ' centered 640 by 480.
                   Assert.Equal(New Rectangle(area.Left + (area.Width - 640) \ 2, area.Top + (area.Height - 480) \ 2, 640, 480), f.Bounds)
                   Item(f.Menu.MenuItems, "&Left").PerformClick()
                   ' Docking left keeps the width and fills the working area's full height from
                   ' its top-left corner.
                   Assert.Equal(New Rectangle(area.Left, area.Top, 640, area.Height), f.Bounds)
                   ' Changing the height first shows that the corner item keeps the current size
                   ' and puts the form flush with the right and bottom edges.
                   f.Height = 300
                   Item(f.Menu.MenuItems, "Botto&m Right").PerformClick()
                   Assert.Equal(New Rectangle(area.Right - 640, area.Bottom - 300, 640, 300), f.Bounds)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub FormPlaceIsSavedInTheRegistryAndComesBackAndCenterCenters()
        Ui.Run(Sub()
                   Dim f As Form = TestForm()
                   f.Bounds = New Rectangle(40, 50, 320, 240)
                   ' The bounds are changed after saving, so the values read back must come from
                   ' what was saved, not from the live form.
                   Assert.True(modLocationLocationLocation.TB_SaveFormInformation(f))
                   f.Bounds = New Rectangle(0, 0, 100, 100)
                   Dim iState, iLeft, iTop, iWidth, iHeight As Integer
                   Assert.True(modLocationLocationLocation.TB_GetFormInformation(f, iState, iLeft, iTop, iWidth, iHeight))
                   Assert.Equal({0, 40, 50, 320, 240}, {iState, iLeft, iTop, iWidth, iHeight})
                   Assert.True(modLocationLocationLocation.TB_CenterForm32(f))
                   Dim area As Rectangle = Screen.GetWorkingArea(Rectangle.Empty)
                   ' The centered position is computed from the form's size as it stands after
                   ' TB_CenterForm32.
                   Assert.Equal(New Point(area.Left + (area.Width - f.Width) \ 2, area.Top + (area.Height - f.Height) \ 2), f.Location)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub RegistryValuesAreWrittenReadAndDeleted()
        ' A new GUID subkey on each run keeps values left by earlier runs from affecting the
        ' result.
        Dim sKey As String = "Software\MyMP4BoxGUITests\" & Guid.NewGuid().ToString("N")
        Assert.True(modRegRead.RegWrite(sKey, "Codec", "h264"))
        Assert.Equal("h264", modRegRead.RegRead(sKey, "Codec"))
        Assert.True(modRegRead.RegDelete(sKey, "Codec"))
        Assert.Null(modRegRead.RegRead(sKey, "Codec"))
        ' Deleting what is not there fails, and so does a blank write of it.
        Assert.False(modRegRead.RegDelete(sKey, "Codec"))
        Assert.False(modRegRead.RegWrite(sKey, "Codec", " "))
    End Sub

    <Fact>
    Public Sub FilenameParseSplitsAPathAndFindsAFileInAParentFolderOrEndsAtTheRoot()
        ' Setting sFolderAndName fills the other parts. The folder has no trailing slash, and only
        ' the last dot splits off the extension, so holiday.part1 keeps its inner dot.
        Dim parse As New cFilenameParse With {.sFolderAndName = "/videos/holiday.part1.mp4"}
        Assert.Equal("/videos", parse.sFolder)
        Assert.Equal("holiday.part1.mp4", parse.sName)
        Assert.Equal("holiday.part1", parse.sNameNoExt)
        Assert.Equal("mp4", parse.sExt)
        Assert.Equal(".mp4", parse.sExtWithPeriod)

        Dim sDeep As String = Path.Combine(Media.Folder, "parent", "child")
        Directory.CreateDirectory(sDeep)
        ' The file sits one level above the folder that is searched, so the search has to climb
        ' from child to parent.
        Dim sWanted As String = Media.Text(Path.Combine("parent", "wanted.txt"), "here")
        Dim bNotFound As Boolean = True
        Dim sFound As String = parse.FindFileInFolderOrParent(Path.Combine(sDeep, "wanted.txt"), bNotFound)
        Assert.False(bNotFound)
        ' Backslashes are turned into slashes before comparing, since the found path may use them.
        Assert.Equal(sWanted, sFound.Replace("\", "/"))

        Dim sMissing As String = Path.Combine(sDeep, "missing.txt")
        ' The search runs on a task with a 10-second limit, so a search that never ends fails the
        ' test instead of hanging it. When nothing is found, bNotFound is set and the given path
        ' comes back unchanged.
        Dim search As Threading.Tasks.Task(Of String) = Threading.Tasks.Task.Run(Function() parse.FindFileInFolderOrParent(sMissing, bNotFound))
        Assert.True(search.Wait(10000))
        Assert.True(bNotFound)
        Assert.Equal(sMissing, search.Result)

        ' A missing file in the root, or named with no folder, is not found either.
        For Each sAlone As String In {"/missing-" & Guid.NewGuid().ToString("N") & ".txt", "missing-" & Guid.NewGuid().ToString("N") & ".txt"}
            ' Reset to False on each pass, so the search has to set it again.
            bNotFound = False
            search = Threading.Tasks.Task.Run(Function() parse.FindFileInFolderOrParent(sAlone, bNotFound))
            Assert.True(search.Wait(10000), sAlone)
            Assert.True(bNotFound, sAlone)
            Assert.Equal(sAlone, search.Result)
        Next
    End Sub

    <Fact>
    Public Sub InfoOpensTheVersionsPage()
        ' The address is the base plus a folder and file named from the two numbers padded to two
        ' digits, v03n07 here.
        Dim sOpened() As String = HelpTests.Browsed(1, Sub() Call New BGInfo().Info("http://my-mp4box-gui.example", 3, 7))
        Assert.Equal({"http://my-mp4box-gui.example/v03n07/v03n07.html"}, sOpened)
    End Sub

    <Fact>
    Public Sub ResourceLoaderPutsAFormsOwnResourcesBack()
        Ui.Run(Sub()
                   Dim queue As New frmQueue
                   queue.Icon = SystemIcons.Error
                   ' The icon is swapped first so the loader has something to restore. The check
                   ' compares sizes with the icon in frmQueue's own resources, since the loaded
                   ' icon is a different object.
                   ldr.FormResourceLoader.load_resources(queue)
                   Assert.NotSame(SystemIcons.Error, queue.Icon)
                   Assert.Equal(CType(New ComponentModel.ComponentResourceManager(GetType(frmQueue)).GetObject("$this.Icon"), Icon).Size, queue.Icon.Size)
                   queue.Dispose()
               End Sub)
    End Sub
End Class
