Imports Needles.Common

' Runs a few of the library's helpers on the command line's input:
'   NeedlesCommonExample "<a name>" "<a file path or UNC path>" [drive letter] [pick]
' With "pick" it also opens GetFile's dialog for text files, warning above 500 KB as for Meds Detail.
Module Program
    Sub Main(ByVal args As String())
        ' A program that has WScript.Network registered finds it through COM; here the stand-in's
        ' assembly is loaded, so that CreateObject finds its ProgId.
        Reflection.Assembly.Load("WScriptNetwork")

        Dim Name As String = If(args.Length > 0, args(0), "")
        Dim Path As String = If(args.Length > 1, args(1), "")
        Dim Files As New FileSystem

        Console.WriteLine("CleanFileName:          " & FileSystem.CleanFileName(Name))
        Console.WriteLine("CapitalizeEachWord:     " & Helper.CapitalizeEachWord(Name))
        Console.WriteLine("GetFirstWord:           " & Helper.GetFirstWord(Name))
        Console.WriteLine("GetAllExceptFirstWord:  " & Helper.GetAllExceptFirstWord(Name))
        Console.WriteLine("GetFirstLetterEachWord: " & Helper.GetFirstLetterEachWord(Name))
        Console.WriteLine("StripInvalidChars:      " & Helper.StripInvalidChars(Name))
        Console.WriteLine("GetUNCPath:             " & Files.GetUNCPath(Path))
        Console.WriteLine("TrimFilePath:           " & FileSystem.TrimFilePath(Path))
        If args.Length > 2 Then
            Console.WriteLine("MapDriveToUNC:          " & Files.MapDriveToUNC(args(2)))
        End If
        If args.Length > 3 AndAlso args(3) = "pick" Then
            Console.WriteLine("GetFile:                " & Files.GetFile(strFilter:="TEXT (*.TXT)|*.TXT", lngSizeLimitInKB:=500, strFormArgs:="Meds Detail"))
        End If
    End Sub
End Module
