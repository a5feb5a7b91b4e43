Public Class FileSystem
    Public Shared Function CleanFileName(ByVal FileName As String, Optional RemoveIllegalChrs As Boolean = True) As String
        If FileName Is Nothing Then
            ' Nothing gives an empty string; '#' and tab are removed only when RemoveIllegalChrs
            ' is True.
            Return ""
        Else
            Dim FileNameBuff As String = FileName

            For Each c As Char In System.IO.Path.GetInvalidFileNameChars()
                FileNameBuff = FileNameBuff.Replace(c, "")
            Next

            If RemoveIllegalChrs Then
                FileNameBuff = FileNameBuff.Replace("#", "")
                FileNameBuff = FileNameBuff.Replace(vbTab, "")
            End If

            Return FileNameBuff
        End If
    End Function


    ' Accepts a mapped drive such as G:, B:, H:, etc, and returns the UNC 
    ' path.  
    ' For example,  T:\file1.txt -> \\server\resource\file1.txt
    Public Function GetUNCPath(ByVal strMappedDrivePath As String) As String
        Dim strUNCPath As String = ""
        Dim strMapping As String

        If Left(strMappedDrivePath, 2) = "\\" Then
            ' Already a UNC path
            strUNCPath = strMappedDrivePath
            Return strUNCPath
        End If

        Try
            Dim strRoot As String = IO.Path.GetPathRoot(strMappedDrivePath)
            strMapping = MapDriveToUNC(strRoot)
            ' GetPathRoot("T:\file1.txt") is "T:\", which becomes the mapping plus one backslash.
            ' If the drive is not mapped the mapping is empty and the root becomes a single "\".
            strUNCPath = strMappedDrivePath.Replace(strRoot,
                    strMapping & IIf(Right(strMapping, 1) = "\", "", "\"))

        Catch ex As Exception
        End Try

        ' An exception anywhere above leaves the result as an empty string.
        Return strUNCPath
    End Function

    '' Maps the drive letter to the UNC name
    'For example, P -> \\server\resource
    Public Function MapDriveToUNC(ByVal DriveLetter As Char) As Object
        Dim dsktpmounts As Object
        Dim MountUNC As String = ""
        Dim iCtr As Integer

        Try
            ' DriveLetter is a Char, so this assignment keeps only the first character; the colon
            ' is added again in the comparison below.
            DriveLetter = DriveLetter & IIf(Right(DriveLetter, 1) = ":", "", ":")
            dsktpmounts = CreateObject("WScript.Network")
            dsktpmounts = dsktpmounts.EnumNetworkDrives

            ' EnumNetworkDrives returns one flat list that alternates local drive name and remote
            ' path, so even indexes are drives and the next index is the matching UNC path.
            For iCtr = 0 To dsktpmounts.Count - 1 Step 2
                If dsktpmounts.Item(iCtr) = UCase(DriveLetter & ":") Then
                    MountUNC = dsktpmounts.Item(iCtr + 1)
                    Exit For
                End If
            Next

        Catch ex As Exception
            'Just eat it, return an empty mount name

        Finally
            dsktpmounts = Nothing
        End Try

        Return MountUNC
    End Function

    'Runs an application at a specified path. Works with any application as long as it's full path is provided
    'Plus, command line arguments are supported also
    Public Shared Function Run(ByVal path As String, Optional ByVal Arguments As String = "") As Boolean
        Try
            'Create new System.Process and Diagnostics.ProcessStartInfo objects
            Dim exeProc As New System.Diagnostics.Process
            Dim exeInfo As ProcessStartInfo

            'Setup the path and arguments with the System.Diagnostics.ProcessStartInfo object
            exeInfo = New ProcessStartInfo(path, Arguments)

            'Makes the window of the application maximized
            exeInfo.WindowStyle = ProcessWindowStyle.Maximized

            'Setup the new process
            exeProc.StartInfo = exeInfo

            'Run the process
            exeProc.Start()

            'Return True, To indicate the success
            Run = True

        Catch ex As Exception
            ' A failure is always rethrown, so the function never returns False.
            Throw ex

        End Try

    End Function

    Public Shared Function CreateFolder(ByVal FolderPath As String, Optional ReThrowExceptions As Boolean = False) As Boolean
        CreateFolder = False

        Try
            Dim objComputerWithFS = My.Computer.FileSystem
            objComputerWithFS.CreateDirectory(FolderPath)
            ' CreateDirectory does nothing for an existing folder, so this also returns True when
            ' the folder was already there.
            CreateFolder = objComputerWithFS.DirectoryExists(FolderPath)

        Catch ex As Exception
            If ReThrowExceptions Then
                Throw ex
            End If

        End Try

    End Function

    'Move a file from one folder to another
    Public Shared Function MoveFile(ByVal SourceFilePath As String, ByVal DestFolderPath As String, Optional ByVal DestFileName As String = "",
                                    Optional ByVal MakeDestFolder As Boolean = True, Optional ByRef ErrMsg As String = "") As String
        'Checking for errors
        MoveFile = ""

        ' An empty destination returns an empty string without setting ErrMsg.
        If DestFolderPath.Length > 0 Then
            Dim SourceFI As New System.IO.FileInfo(SourceFilePath)
            Dim DestFilePath As String

            'Does the source file exists?
            If SourceFI.Exists Then
                'Yes, continue with the action

                'Should we create the dest path?
                If MakeDestFolder Then
                    ' The result is not checked; if the folder cannot be created, MoveTo fails
                    ' below and the message goes to ErrMsg.
                    CreateFolder(DestFolderPath)
                End If

                'Use the original file name
                If DestFileName.Length = 0 Then
                    DestFileName = SourceFI.Name
                End If

                'Make the dest entire file path
                If Right(DestFolderPath, 1) <> "\" Then
                    DestFilePath = DestFolderPath & "\" & CleanFileName(DestFileName)
                Else
                    DestFilePath = DestFolderPath & CleanFileName(DestFileName)
                End If

                Try
                    'Yes, Move the file to the new directory
                    SourceFI.MoveTo(DestFilePath)

                    'Build the return value in the format of '<db stored file name>#<file fullpath>'
                    MoveFile = DestFileName & "#" & DestFilePath

                Catch ex As Exception
                    ErrMsg = ex.Message
                    MoveFile = "" 'An error ocurred
                End Try

            Else
                ErrMsg = "Source file does not exist"

            End If

        End If

    End Function

    Public Shared Function IsFileAvailable(path As String) As Boolean

        Try
            Dim fileStream As New System.IO.FileStream(path, IO.FileMode.Open,
                                                        IO.FileAccess.Read, IO.FileShare.None)
            fileStream.Close()

        Catch exception As System.IO.IOException When (exception.HResult And &HFFFF) = 32
            ' ERROR_SHARING_VIOLATION 
            Return False

        End Try

        Return True
    End Function

    Public Shared Function IsFileEmpty(path As String, Optional ReThrowExceptions As Boolean = False) As Boolean
        Try
            Dim fileInfo = New System.IO.FileInfo(path)

            ' On an exception that is not rethrown the function falls through and returns False,
            ' so a missing file reads as not empty.
            Return fileInfo.Length = 0

        Catch ex As Exception
            If ReThrowExceptions Then
                Throw ex
            End If

        End Try

    End Function

    Public Function MakeTempCopy(ByVal path As String, Optional ByRef ErrMsg As String = "") As String
        MakeTempCopy = ""

        Try
            Dim objComputerWithFS = My.Computer.FileSystem

            'Get a temp file path with an unused unique file name
            Dim TempFilePath As String = objComputerWithFS.GetTempFileName
            'Copy the source file to the temp file
            objComputerWithFS.CopyFile(path, TempFilePath, True)

            'Copy the source file extension 
            Dim FileExt As String = objComputerWithFS.GetFileInfo(path).Extension
            'Rename the temp file (.tmp to be more specific) with the same original extension (.msg)
            Dim NewFileName As String = objComputerWithFS.GetFileInfo(TempFilePath).Name & FileExt
            ' Appends the source extension, e.g. tmp1A2B.tmp becomes tmp1A2B.tmp.msg, which is
            ' what the default DeleteTempCopies pattern matches.
            objComputerWithFS.RenameFile(TempFilePath, NewFileName)

            'The renamed temp copy is the temp file path plus the original extension
            MakeTempCopy = TempFilePath & FileExt

        Catch ex As Exception
            ErrMsg = ex.Message

        End Try

    End Function

    '''<summary>
    ''' Deletes all temp files read from system temp folder that match with a particular search pattern (Default: *.tmp.msg)
    ''' </summary>
    ''' <param name="SearchPattern">File name filter; blank deletes nothing</param>
    ''' <param name="ErrMsg">Exception message in case of failure of compolete the action</param>
    ''' <returns>True if all temp files were deleted correctly, False if any file could not be deleted</returns>
    Public Function DeleteTempCopies(Optional ByVal SearchPattern As String = "*.tmp.msg", Optional ByRef ErrMsg As String = "") As Boolean
        DeleteTempCopies = False
        Dim SuccessDel As Boolean = True

        Try
            If Helper.NullToString(SearchPattern) = "" Then
                ' A blank pattern leaves the result False and deletes nothing.
                Exit Function
            End If

            Dim strTempPath As String = IO.Path.GetTempPath()
            Dim dirInfo As New IO.DirectoryInfo(strTempPath)

            DeleteTempCopies = True

            'DirectoryInfo.Delete doesn't support file filtering with a search pattern!
            'Loop and delete all tmp files
            For Each FileToDel As System.IO.FileInfo In dirInfo.GetFiles(SearchPattern)
                Try
                    FileToDel.Delete()
                    ' SuccessDel is never changed, so this keeps the current value; only a failed
                    ' delete sets the result to False, and the loop carries on with the remaining
                    ' files.
                    DeleteTempCopies = DeleteTempCopies And SuccessDel 'will succeed only if all files were deleted

                Catch ex As Exception
                    DeleteTempCopies = False 'fails if any file could not be deleted, usually because of a lock

                End Try
            Next

        Catch ex As Exception
            ErrMsg = ex.Message

        End Try


    End Function

    'Trim the path length to fix for the limit of 255 chars for file names
    Public Shared Function TrimFilePath(ByVal path As String) As String
        If Not path Is Nothing Then
            If Len(path) <= 255 Then
                Return path
            End If
        Else
            Return path
        End If

        'Is, the path directory already linking a dir?
        If Right(path, 1) = "\" Then
            Return path
        End If

        'No folder separator, nothing to trim
        If InStr(path, "\") = 0 Then
            Return path
        End If

        Dim iDelStart As Integer
        Dim intCharsToDelete As Integer
        Dim strBuff As String

        intCharsToDelete = Len(path) - 255

        ' InStrRev is 1-based, so its result is also the count of characters up to and including
        ' the last backslash; Substring(0, iDelStart) keeps the folder part with its trailing
        ' separator.
        iDelStart = InStrRev(path, "\")

        strBuff = path.Substring(0, iDelStart)
        ' Skips the first intCharsToDelete characters of the file name. For a 260-character path
        ' whose last backslash is at position 200, 5 characters at indexes 200-204 are dropped and
        ' the result is 255 characters. The file name must be longer than the excess, otherwise
        ' Substring throws.
        strBuff = strBuff & path.Substring(iDelStart + intCharsToDelete)

        Return strBuff
    End Function

    Public Function GetDesktopFolder() As String
        Return My.Computer.FileSystem.SpecialDirectories.Desktop
    End Function

    '-------------- File Picker -------------------------------------------
    ' Name:			Get File
    ' Inputs:		strFileName (optional) file name or path designator
    '				  - if the file exists, the dialog starts there
    '
    '				strInitialDirectory (optional) folder to start browsing
    '				  - only used if strFileName is not supplied or is blank
    '
    '				strFilter (optional) VB file filter format
    '				  - the all files filter *.* is always appended
    '				  - have to use "|" as filter delimiter, NOT commas
    '					strFilter = "TEXT (*.TXT)|*.TXT|DATA (*.MDB)|*.MDB"
    '
    '				bReturnPathOnly (optional)
    '				  - default = False
    '				  - if True, returns just the path, not the full file name
    '
    '				lngSizeLimitInKB (optional)
    '				  - larger files prompt a warning for Meds Detail
    '
    '				strDialogTitle (optional)
    '				  - Title for the dialog box frame
    ' Returns:		String - path and file name in single string,
    '				  can be True Path only if bReturnPathOnly is True
    '-----------------------------------------------------------------------
    Public Function GetFile(Optional ByVal strFileName As String = "", Optional ByVal strInitialDirectory As String = "",
                            Optional ByVal strFilter As String = "", Optional ByVal bReturnPathOnly As Boolean = False, Optional ByVal lngSizeLimitInKB As Long = 0,
                            Optional ByVal strDialogTitle As String = "Get File...", Optional ByVal strFormArgs As String = "") As String

        Dim strPathAndFile As String = ""
        Dim dlgFile As New Windows.Forms.OpenFileDialog
        Dim strAllFilesExt As String = "All Files (*.*)|*.*"

        GetFile = ""

        Try
            With dlgFile
                'Set this as the dlgFile title
                .Title = strDialogTitle

                'Set a default filter
                If strFilter = "" Then
                    strFilter = strAllFilesExt
                Else
                    'Check for end delimiter
                    If Right(strFilter, 1) <> "|" Then
                        ' Ensures a "|" separator before the all-files entry, e.g. "TEXT
                        ' (*.TXT)|*.TXT" becomes "TEXT (*.TXT)|*.TXT|All Files (*.*)|*.*".
                        strFilter = strFilter & "|"
                    End If

                    'Add the all files option
                    strFilter = strFilter & strAllFilesExt
                End If

                'Set the parent app filter
                .Filter = strFilter

                'Allow only one single file selection
                .Multiselect = False

                'Set the initial path to the datatype sub folder - the exp parameter have this inside it
                If strFileName <> "" Then
                    If System.IO.File.Exists(strFileName) Then
                        .InitialDirectory = strFileName
                    Else
                        .InitialDirectory = "GlobalSetting\Meds\"
                    End If
                Else
                    If strInitialDirectory <> "" Then
                        .InitialDirectory = strInitialDirectory
                    Else
                        'Set the default initial path to "GlobalSetting\Meds\Temp\" to open the required datatype
                        .InitialDirectory = "GlobalSetting\Meds\Temp\"
                    End If
                End If

                'display the dlgFile
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If .FileName <> "" Then
                        'Replace any '#' with 'NO' on the whole file path
                        If InStr(.FileName, "#") <> 0 Then
                            strPathAndFile = Replace(.FileName, "#", "NO")
                        Else
                            strPathAndFile = .FileName
                        End If

                        ' Uses the path as selected, not strPathAndFile, because the "NO"
                        ' replacement can name a file that does not exist.
                        Dim fi As New System.IO.FileInfo(.FileName)
                        Dim lngFileSizeInBytes As Long = fi.Length

                        'Let the user know if the file is over the size limit
                        If (strFormArgs = "Meds Detail") AndAlso
                            (lngSizeLimitInKB > 0 AndAlso lngFileSizeInBytes > (1024 * lngSizeLimitInKB)) Then

                            If MsgBox("This authorization is larger than 500 KB. If you are planning to use this authorization with a MediConnect request, the request will not go through." &
                              vbCrLf & "Continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Valravik") = vbNo Then
                                ' Answering No returns an empty string, the same as cancelling the
                                ' dialog.
                                GetFile = ""
                                Exit Function
                            End If
                        End If

                        If bReturnPathOnly Then
                            GetFile = strPathAndFile
                        Else
                            GetFile = Replace(fi.Name, "#", " ") & "#" & strPathAndFile
                        End If
                    End If
                End If
            End With
        Catch Excep As Exception
            Throw Excep

        End Try
    End Function

End Class

Public Class Helper

    'Run the release function only if a valid COM object is passed by reference to avoid errors
    Public Shared Sub SafelyReleaseCOMObject(ByRef objCOM As Object)
        Try
            If objCOM IsNot Nothing Then
                If Runtime.InteropServices.Marshal.IsComObject(objCOM) Then Runtime.InteropServices.Marshal.ReleaseComObject(objCOM)
                ' ByRef, so the caller's own variable is set to Nothing.
                objCOM = Nothing 'To ensure a referenced object is released (just in case!)
            End If
        Catch ex As Exception

        End Try

    End Sub

    Public Shared Function NullToLong(ByVal AnyValue As Object) As Long
        ' A failed conversion is skipped and the default 0 is returned; Nothing also converts to
        ' 0. The other NullTo conversions follow the same rule with their own defaults.
        On Error Resume Next
        Return CType(AnyValue, Long)
    End Function

    Public Shared Function NullToString(ByVal AnyValue As Object) As String
        On Error Resume Next
        NullToString = CType(AnyValue, String)

        ' A DBNull fails the cast above, leaving Nothing, and both end up as "". The OrElse keeps
        ' Nothing input from reaching GetType.
        If NullToString Is Nothing OrElse AnyValue.GetType.ToString = "System.DBNull" Then
            NullToString = ""
        End If

    End Function

    Public Shared Function NullToBoolean(ByVal AnyValue As Object) As Boolean
        On Error Resume Next
        Return CType(AnyValue, Boolean)
    End Function

    Public Shared Function NullToInteger(ByVal AnyValue As Object) As Integer
        On Error Resume Next
        Return CType(AnyValue, Integer)
    End Function

    Public Shared Function NullToDouble(ByVal AnyValue As Object) As Double
        On Error Resume Next
        Return CType(AnyValue, Double)
    End Function

    Public Shared Function NullToSingle(ByVal AnyValue As Object) As Double
        On Error Resume Next
        Return CType(AnyValue, Single)
    End Function

    Public Shared Function CleanFileName(ByVal FileName As String, Optional RemoveTWIllegalChrs As Boolean = True) As String
        Return FileSystem.CleanFileName(FileName, RemoveTWIllegalChrs)
    End Function

    Public Shared Function ZeroToRandomString(ByVal number As Long) As String
        On Error Resume Next

        If number > 0 Then
            Return number
        Else
            Randomize()
            ' Random value from 0 up to Integer.MaxValue, returned as text; Randomize reseeds from
            ' the timer on each call.
            Return Rnd() * Integer.MaxValue
        End If
    End Function

    Public Shared ReadOnly Property UserName As String
        Get
            If My.User.Name = "" Then My.User.InitializeWithWindowsUser() 'To initialize the User.Name from working under a Services account
            Return My.User.Name
        End Get
    End Property

    Public Shared ReadOnly Property CurrentUser As String
        Get
            If My.User.Name = "" Then
                My.User.InitializeWithWindowsUser() 'To initialize the User.Name from working under a Services account
            End If

            Dim Splitted() As String = My.User.Name.Split("\"c)

            Return Splitted(Splitted.GetUpperBound(0))
        End Get
    End Property

    Public Shared ReadOnly Property CurrentDomainUser As String
        Get
            If My.User.Name = "" Then My.User.InitializeWithWindowsUser() 'To initialize the User.Name from working under a Services account
            Return My.User.Name
        End Get
    End Property

    '<summary>
    ' remove anything that isn't
    ' A-Z, a-z, 0-9 or an underscore
    '</summary>
    Public Shared Function StripInvalidChars(strIn As String) As String
        Try
            ' \w in .NET also matches Unicode letters and digits. Nothing input throws and returns
            ' an empty string.
            Return System.Text.RegularExpressions.Regex.Replace(strIn, "[^\w]", "")

        Catch ex As Exception
            Return String.Empty

        End Try
    End Function

    'Checks for invalid chars wandering in the string
    Public Shared Function IsStringValid(str As String) As Boolean
        Try
            ' An empty string is valid; Nothing returns False.
            Return Not System.Text.RegularExpressions.Regex.IsMatch(str, "[^\w]")

        Catch ex As Exception
            Return False

        End Try
    End Function

    'Format the string to have the first letter of each work capitalized
    Public Shared Function CapitalizeEachWord(strIn As String) As String
        Try
            ' A fixed culture without user overrides keeps results the same on every machine.
            ' ToTitleCase leaves all-uppercase words unchanged.
            Return (New Globalization.CultureInfo("en-US", False)).TextInfo.ToTitleCase(strIn)

        Catch ex As Exception
            Return String.Empty

        End Try
    End Function

    Public Shared Function GetFirstWord(strIn As String) As String
        Try
            If strIn.Contains(" ") Then
                Return CapitalizeEachWord(strIn.Substring(0, strIn.IndexOf(" ")))
            Else
                Return CapitalizeEachWord(strIn)
            End If

        Catch ex As Exception
            Return String.Empty

        End Try
    End Function

    Public Shared Function GetAllExceptFirstWord(strIn As String) As String
        Try
            If strIn.Contains(" ") Then
                Return CapitalizeEachWord(strIn.Substring(strIn.IndexOf(" ") + 1).Trim)
            Else
                Return ""
            End If

        Catch ex As Exception
            Return String.Empty

        End Try
    End Function


    Public Shared Function GetAllUpperCaseLetters(strIn As String) As String
        Try
            'Simple, if the string contains one or more space separated words, is the same as GetFirstLetterEachWord 
            Dim strOut As String = ""
            If strIn.Length > 0 Then
                For Each charLetter As Char In strIn.ToCharArray()
                    If Char.IsUpper(charLetter) Then
                        strOut &= charLetter
                    End If
                Next
                ' With no uppercase letter the first character is returned, e.g. "abc" gives "a".
                If strOut.Length = 0 Then strOut = strIn.Substring(0, 1)
            End If
            Return strOut

        Catch ex As Exception
            Return String.Empty

        End Try
    End Function

    Public Shared Function GetFirstLetterEachWord(strIn As String) As String
        Try
            'Simple, if the string contains one or more space separated words, is the same as GetAllUpperCaseLetters
            Dim strOut As String = ""
            If strIn.Length > 0 Then
                ' Lower-casing first lets ToTitleCase capitalize all-uppercase words too, e.g.
                ' "john SMITH" gives "John Smith", then "JS".
                strOut = GetAllUpperCaseLetters(CapitalizeEachWord(strIn.ToLower))
            End If
            Return strOut

        Catch ex As Exception
            Return String.Empty

        End Try
    End Function

    Public Shared Function IsDateValid(AnyDate As Object) As Boolean
        Try
            ' Both the minimum date and 2/1/0001 count as no date; a value that does not convert
            ' to Date returns False.
            Return CType(AnyDate, Date) <> Date.MinValue And
             CType(AnyDate, Date) <> #2/1/0001#

        Catch ex As Exception
            Return False

        End Try
    End Function

    'Trim all array elements remove spaces and empty (whitespaces) text
    Public Shared Function TrimStringArray(strArray As String()) As String()
        If strArray Is Nothing OrElse strArray.Length = 0 Then Return strArray

        With strArray
            For i As Integer = 0 To .Length - 1
                ' Trims in place; the same array is returned with the same length. A Nothing
                ' element throws.
                strArray(i) = strArray(i).Trim
            Next
        End With

        Return strArray
    End Function

    Public Shared Function BytesToGB(bytes As ULong) As Decimal
        If bytes > 0 Then
            ' Rounded to one decimal, e.g. 1,610,612,736 bytes gives 1.5.
            Return CDec(Math.Round(bytes / 1024.0 / 1024.0 / 1024.0, 1))
        Else
            Return bytes
        End If
    End Function

End Class
