Imports System.IO
Imports Tellavel

''' <summary>
''' The rules the jobs rest on: config.ini, the file names, the dragged rectangle and the hotkey.
''' </summary>
Public Class RuleTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own empty random folder.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(folder)
    End Sub

    <Fact>
    Public Sub get_Config_ReadsBackWhatSet_ConfigWrote()
        Dim file As String = Path.Combine(folder, "config.ini")
        Dir_Path = "C:\shots\"
        Prefix_fn = "shot_"
        Subfix_fn = "png"
        ' 6 is Control or Shift in HotkeyModifierDefinition.
        hotfsModifiers = 6
        hotVkey = Keys.F5
        Area = 2
        set_Config(file)
        ' Every setting is blanked, so the asserts below can pass only with values read back from
        ' the file.
        Dir_Path = "" : Prefix_fn = "" : Subfix_fn = "" : hotfsModifiers = 0 : hotVkey = 0 : Area = 0

        get_Config(file)

        Assert.Equal({"C:\shots\", "shot_", "png"}, {Dir_Path, Prefix_fn, Subfix_fn})
        Assert.Equal({6, Keys.F5, 2}, {hotfsModifiers, hotVkey, Area})
    End Sub

    <Fact>
    Public Sub get_Config_SplitsAtTheFirstEquals_SkipsRejectedLinesAndUnknownKeys_AndReadsNumbersWithVal()
        Dim file As String = Path.Combine(folder, "config.ini")
        ' Only the first equals sign splits a line, so Dir_Path becomes D:\a=b with a backslash
        ' added. An empty value, an empty key, a line without an equals sign and the unknown
        ' Colour key are skipped, so Prefix_fn keeps kept_. Val reads 71abc as 71 and three as 0,
        ' and the later Subfix_fn line wins, giving bmp.
        System.IO.File.WriteAllLines(file, {"Dir_Path = D:\a=b", "Prefix_fn =", "= x", "no equals sign",
                                           "Colour = red", "hotVkey = 71abc", "Area = three", "Subfix_fn = jpg", "Subfix_fn = bmp"})
        Prefix_fn = "kept_"
        Area = 3

        get_Config(file)

        Assert.Equal({"D:\a=b\", "kept_", "bmp"}, {Dir_Path, Prefix_fn, Subfix_fn})
        Assert.Equal({71, 0}, {hotVkey, Area})
    End Sub

    <Fact>
    Public Sub Standardize_path_EndsEveryPathInOneBackslash()
        Assert.Equal("C:\temp\", Standardize_path("C:\temp"))
        Assert.Equal("C:\temp\", Standardize_path("C:\temp\"))
        ' An empty path becomes a single backslash.
        Assert.Equal("\", Standardize_path(""))
    End Sub

    <Fact>
    Public Sub makeup_Filename_StartsANewFolderAt001_AndSkipsNumbersInUse()
        ' The number is passed by reference: for a folder that does not exist it resets to 1,
        ' giving 001.
        Dim number As Integer = 4
        Assert.Equal(folder & "\new\shot_001.png", makeup_Filename(number, folder & "\new", "shot_", "png"))
        Assert.Equal(1, number)

        System.IO.File.WriteAllText(folder & "\shot_005.png", "")
        ' Starting from 4, the next number, 5, is taken by shot_005.png, so the name uses 6 and
        ' number is left at 6.
        number = 4
        Assert.Equal(folder & "\shot_006.png", makeup_Filename(number, folder, "shot_", "png"))
        Assert.Equal(6, number)
    End Sub

    <Fact>
    Public Sub isFilename_RejectsReservedCharactersAndBlankNames()
        ' Surrounding spaces are accepted; a name that is empty or all spaces is rejected.
        Assert.True(isFilename(" shot_001.png "))
        For Each name As String In {"a\b", "a/b", "a:b", "a*b", "a?b", "a""b", "a<b", "a>b", "a|b", "", "   "}
            Assert.False(isFilename(name), name)
        Next
    End Sub

    <Fact>
    Public Sub makeRectangle_GivesTheSameRectangleWhicheverWayTheMouseWent()
        Dim expected As New Rectangle(10, 20, 30, 40)
        ' Each call passes the same two corners in a different order, covering all four drag
        ' directions.
        Assert.Equal(expected, makeRectangle(10, 20, 40, 60))
        Assert.Equal(expected, makeRectangle(40, 60, 10, 20))
        Assert.Equal(expected, makeRectangle(40, 20, 10, 60))
        Assert.Equal(expected, makeRectangle(10, 60, 40, 20))
    End Sub

    <Fact>
    Public Sub HotkeyEventArgs_DropsModifierBitsFromTheKey()
        ' The key argument carries the Control and Shift bits from Keys; Key keeps only G, and
        ' Modifier holds the flags as given.
        Dim e As New HotkeyEventArgs(Keys.G Or Keys.Control Or Keys.Shift, HotkeyModifierDefinition.Control Or HotkeyModifierDefinition.Shift)
        Assert.Equal(Keys.G, e.Key)
        Assert.Equal(HotkeyModifierDefinition.Control Or HotkeyModifierDefinition.Shift, e.Modifier)
    End Sub
End Class
