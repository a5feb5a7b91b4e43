Imports System.IO
Imports Needles.Common
Imports Xunit

''' <summary>
''' Each test gets its own instance and so its own folder under the temp path, named with a fresh
''' hyphen-free GUID, so the files one test writes never meet another test's files.
''' </summary>
Public Class FileSystemTests
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "needles-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' Creates the folder on first use, since CreateDirectory does nothing when it already exists,
    ''' and overwrites any file of the same name.
    ''' </summary>
    Private Function NewFile(Name As String, Text As String) As String
        Directory.CreateDirectory(Folder)
        Dim FilePath As String = Path.Combine(Folder, Name)
        File.WriteAllText(FilePath, Text)
        Return FilePath
    End Function

    <Fact>
    Public Sub CleanFileNameRemovesInvalidCharsAndHashAndTabOnlyWhenAsked()
        ' The default call is expected to drop "/", "#" and the tab, turning "a/#<tab>b" into
        ' "ab". Helper's overload with False still drops "/" but keeps "#" and the tab.
        Assert.Equal("ab", FileSystem.CleanFileName("a/#" & vbTab & "b"))
        Assert.Equal("a#" & vbTab & "b", Helper.CleanFileName("a/#" & vbTab & "b", False))
        Assert.Equal("", FileSystem.CleanFileName(Nothing))
    End Sub

    <Fact>
    Public Sub MapDriveToUNCReadsTheNetworkDrives()
        ' The program registers WScript.Network; here its stand-in's assembly is loaded.
        Reflection.Assembly.Load("WScriptNetwork")
        ' The pairs are read by the object behind WScript.Network, whose EnumNetworkDrives
        ' upper-cases each letter. That is why the lower-case "t" below still finds
        ' "\\server\share".
        Environment.SetEnvironmentVariable("WSCRIPT_NETWORK_DRIVES", "P:=\\files\public;T:=\\server\share")
        Dim Files As New FileSystem
        Assert.Equal("\\server\share", Files.MapDriveToUNC("t"))
        ' An unmapped letter gives an empty string rather than an error, and a path already in UNC
        ' form comes back unchanged.
        Assert.Equal("", Files.MapDriveToUNC("Q"))
        Assert.Equal("\\server\share\a.txt", Files.GetUNCPath("\\server\share\a.txt"))
    End Sub

    <Fact>
    Public Sub RunStartsAProgramAndRethrowsWhenItCannot()
        Assert.True(FileSystem.Run("touch", NewFile("a.txt", "") & "-run"))
        ' A program that does not exist makes Run throw instead of returning False.
        Assert.ThrowsAny(Of Exception)(Function() FileSystem.Run(Path.Combine(Folder, "missing")))
    End Sub

    <Fact>
    Public Sub CreateFolderIsTrueForNewAndExistingFoldersAndRethrowsOnlyWhenAsked()
        Dim Nested As String = Path.Combine(Folder, "a", "b")
        ' A second call on a folder that now exists still returns True. The intermediate folder
        ' "a" is created along the way.
        Assert.True(FileSystem.CreateFolder(Nested))
        Assert.True(FileSystem.CreateFolder(Nested))
        ' A folder cannot be made under a plain file. By default that gives False, and only with
        ' True as the second argument does the exception reach the caller.
        Dim UnderAFile As String = Path.Combine(NewFile("f.txt", "x"), "sub")
        Assert.False(FileSystem.CreateFolder(UnderAFile))
        Assert.ThrowsAny(Of Exception)(Function() FileSystem.CreateFolder(UnderAFile, True))
    End Sub

    <Fact>
    Public Sub MoveFileMovesIntoANewFolderUnderACleanName()
        Dim Source As String = NewFile("in.txt", "x")
        Dim Dest As String = Path.Combine(Folder, "out")
        Dim ErrMsg As String = ""
        ' The result is the requested name, "#", then the final path. The name inside the path has
        ' "#" removed ("a#b.txt" becomes "ab.txt"), and the missing folder "out" is created even
        ' though Dest has no trailing separator.
        Assert.Equal("a#b.txt#" & Dest & "\ab.txt", FileSystem.MoveFile(Source, Dest, "a#b.txt", ErrMsg:=ErrMsg))
        Assert.Equal("", ErrMsg)
        Assert.False(File.Exists(Source))
        Assert.Equal("x", File.ReadAllText(Path.Combine(Dest, "ab.txt")))
    End Sub

    <Fact>
    Public Sub MoveFileReportsEachFailureInErrMsg()
        Dim ErrMsg As String = ""
        ' An empty destination returns "" and leaves ErrMsg empty. The file is not moved, so
        ' in.txt is still there for the last call below.
        Assert.Equal("", FileSystem.MoveFile(NewFile("in.txt", "x"), "", ErrMsg:=ErrMsg))
        Assert.Equal("", ErrMsg)
        Assert.Equal("", FileSystem.MoveFile(Path.Combine(Folder, "missing.txt"), Folder, ErrMsg:=ErrMsg))
        Assert.Equal("Source file does not exist", ErrMsg)
        NewFile("taken.txt", "y")
        ' ErrMsg is reset so that the non-empty check below can only come from the clash with the
        ' existing taken.txt.
        ErrMsg = ""
        Assert.Equal("", FileSystem.MoveFile(Path.Combine(Folder, "in.txt"), Folder & "\", "taken.txt", ErrMsg:=ErrMsg))
        Assert.NotEqual("", ErrMsg)
    End Sub

    <Fact>
    Public Sub IsFileAvailableIsFalseWhileAnotherHolderLocksTheFile()
        Dim FilePath As String = NewFile("lock.txt", "x")
        Assert.True(FileSystem.IsFileAvailable(FilePath))
        ' While this stream holds the file with FileShare.None, IsFileAvailable must report False.
        ' The lock ends when the Using block disposes the stream.
        Using New FileStream(FilePath, FileMode.Open, FileAccess.Read, FileShare.None)
            Assert.False(FileSystem.IsFileAvailable(FilePath))
        End Using
    End Sub

    <Fact>
    Public Sub IsFileEmptyIsFalseForAMissingFileUnlessAskedToRethrow()
        Assert.True(FileSystem.IsFileEmpty(NewFile("empty.txt", "")))
        Assert.False(FileSystem.IsFileEmpty(NewFile("full.txt", "x")))
        Dim Missing As String = Path.Combine(Folder, "missing.txt")
        ' A missing file gives False, just like a non-empty one, unless the second argument asks
        ' for the exception.
        Assert.False(FileSystem.IsFileEmpty(Missing))
        Assert.ThrowsAny(Of Exception)(Function() FileSystem.IsFileEmpty(Missing, True))
    End Sub

    <Fact>
    Public Sub TempCopiesKeepTheExtensionAndAreDeletedByPattern()
        Dim Files As New FileSystem
        Dim ErrMsg As String = ""
        Dim Copy As String = Files.MakeTempCopy(NewFile("mail.msg", "body"), ErrMsg)
        ' The copy keeps the source's extension after ".tmp", so "mail.msg" gives a name ending
        ' ".tmp.msg".
        Assert.EndsWith(".tmp.msg", Copy)
        Assert.Equal("body", File.ReadAllText(Copy))
        ' An empty pattern deletes nothing and returns False. The call with no argument then
        ' removes the copy, so its default pattern matches names like this one.
        Assert.False(Files.DeleteTempCopies(""))
        Assert.True(File.Exists(Copy))
        Assert.True(Files.DeleteTempCopies())
        Assert.False(File.Exists(Copy))
        Assert.Equal("", Files.MakeTempCopy(Path.Combine(Folder, "missing.msg"), ErrMsg))
        Assert.NotEqual("", ErrMsg)
    End Sub

    <Fact>
    Public Sub TrimFilePathShortensOnlyTheFileNameOfALongPath()
        ' "C:\" plus 196 characters plus "\" makes 200 characters, and the 60-character name
        ' brings the total to 260. The expected result cuts only the name, to 55, giving 255 in
        ' all.
        Dim Dir As String = "C:\" & New String("d"c, 196) & "\"
        Dim LongPath As String = Dir & New String("f"c, 60)
        Assert.Equal(Dir & New String("f"c, 55), FileSystem.TrimFilePath(LongPath))
        Assert.Equal("C:\short.txt", FileSystem.TrimFilePath("C:\short.txt"))
        Assert.Null(FileSystem.TrimFilePath(Nothing))
        ' A path ending in a separator has an empty file name and comes back unchanged even at 261
        ' characters. So does a 300-character name with no folder part.
        Assert.Equal(LongPath & "\", FileSystem.TrimFilePath(LongPath & "\"))
        Assert.Equal(New String("f"c, 300), FileSystem.TrimFilePath(New String("f"c, 300)))
    End Sub

    <Fact>
    Public Sub GetDesktopFolderIsTheUsersDesktop()
        ' The desktop folder is created first so that it exists on whatever machine runs the test.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), (New FileSystem).GetDesktopFolder())
    End Sub
End Class
