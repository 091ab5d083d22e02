''' <summary>
''' Class to handle pre processing of source files
''' </summary>
''' <remarks></remarks>
Public Class cKickPreProcessor

    'suffix to add to filenames for the pre processed file
    Private Const szSuffix As String = "_tmp"

    'invalid INCBIN errors
    Private Const gszNoProcess As String = "###NOPROCESS###"
    ''' <summary>
    ''' These codes are passed back as strings through szProcessIncBinError and ProcessFile compares
    ''' them by value, so each must stay distinct.
    ''' </summary>
    Private Const gszNoFile As String = "###NOFILE###"
    Private Const gszInvalidFile As String = "###INVALIDFILE###"
    Private Const gszInvalidArgCount As String = "###INVALIDARGCOUNT###"
    Private Const gszArgOutOfRange As String = "###ARGOUTOFRANGE###"
    Private Const gszInvalidArg As String = "###INVALIDARG###"
    Private Const pszFileError As String = "###FILEERROR###"

    'datadraw gen numbers
    Dim m_nScreenDataLines As Integer
    ''' <summary>
    ''' Carriage-return counts of the last generated screen data; both are reset on every screens
    ''' incbin.
    ''' </summary>
    Dim m_nColourDataLines As Integer

    'these are to handle INCBIN commands
    Dim m_szFile As String          'filename being processed
    ''' <summary>
    ''' Each ProcessIncBin* method replaces this builder, and ProcessFile reads it only after
    ''' ProcessIncBin returns True.
    ''' </summary>
    Dim sbIncBinCode As Text.StringBuilder

    ''' <summary>
    ''' New constructor
    ''' </summary>
    Public Sub New(szFile As String)
        ' Only the filename is stored here; no file is opened until ProcessFile runs.
        MyBase.New()

        'store the filename
        m_szFile = szFile

    End Sub

    ''' <summary>
    ''' Method to pre-process a file
    ''' </summary>
    ''' <returns>Filename of the pre-processed file</returns>
    ''' <remarks></remarks>
    Public Function ProcessFile() As String

        ' Any exception, such as a missing source file, is swallowed and the function returns ""
        ' instead of a filename, so callers must test for an empty result.
        Try

            ' The suffix goes after the extension, so "main.asm" becomes "main.asm_tmp" in the
            ' same folder, and each run overwrites it.
            Dim szNewFile As String = m_szFile & szSuffix
            Dim inputStream As IO.StreamReader
            Dim outputStream As IO.StreamWriter
            Dim szLine As String
            Dim szIncBinError As String
            Dim sbFileContents As New Text.StringBuilder
            ' Counting from 1 makes logged line numbers match the source as shown in an editor.
            Dim nLineCounter As Integer

            'initialise
            nLineCounter = 1

            'open the original source file
            inputStream = New IO.StreamReader(m_szFile)

            'open the pre-processed file
            outputStream = New IO.StreamWriter(szNewFile)

            'new loop through the file
            Do
                'read a line
                szLine = inputStream.ReadLine

                'does the line start with incbin?
                If Trim(szLine).StartsWith("incbin", StringComparison.OrdinalIgnoreCase) = True Then

                    'initialise the bincode line content
                    szIncBinError = ""

                    'yes, process it
                    If ProcessIncBin(szLine, szIncBinError) = True Then

                        'valid so add the bincode
                        sbFileContents.Append(sbIncBinCode.ToString)

                        'write to the file
                        outputStream.WriteLine(sbFileContents.ToString)
                        ' Cleared after writing so this generated code is not written again on a
                        ' later incbin.
                        sbFileContents.Clear()

                    Else
                        'if invalid szIncBinError holds the reason

                        'was it just because processing is not available for this one
                        If szIncBinError = gszNoProcess Then
                            sbFileContents.Append(szLine & vbCrLf)
                        Else

                            ' Processing stops at the first failing incbin; the temp file is still
                            ' closed and returned, holding only the lines before it.
                            If szIncBinError = gszNoFile Then
                                frmMain.m_Logger.LogError("incbin file not found " & szLine, m_szFile, nLineCounter)
                                Exit Do
                            ElseIf szIncBinError = gszInvalidArgCount Then
                                frmMain.m_Logger.LogError("incbin invalid number of arguments " & szLine, m_szFile, nLineCounter)
                                Exit Do
                            ElseIf szIncBinError = gszArgOutOfRange Then
                                frmMain.m_Logger.LogError("incbin argument out of range " & szLine, m_szFile, nLineCounter)
                                Exit Do
                            ElseIf szIncBinError = gszInvalidArg Then
                                frmMain.m_Logger.LogError("incbin invalid argument " & szLine, m_szFile, nLineCounter)
                                Exit Do
                            ElseIf szIncBinError = pszFileError Then
                                frmMain.m_Logger.LogError("incbin file error " & szLine, m_szFile, nLineCounter)
                                Exit Do
                            End If
                        End If

                    End If

                Else
                    'copy the line from the original source file to the pre-processed file
                    outputStream.WriteLine(szLine)
                End If

                'increment line count
                nLineCounter += 1

                'continue until End of file
            Loop While szLine IsNot Nothing

            'close the source and pre-process files
            inputStream.Close()
            ' Closing flushes the writer; without it the end of the temp file can be lost.
            outputStream.Close()

            'return the new file
            Return szNewFile

        Catch ex As Exception

        End Try

        'return empty on error
        Return ""

    End Function

    ''' <summary>
    ''' Method to generate code to import binary data from a file
    ''' </summary>
    ''' <param name="szLine">Line of text containing the incbin command</param>
    ''' <param name="szProcessIncBinError">String to handle any return errors</param>
    ''' <returns>True if succesfully processed, false on error</returns>
    ''' <remarks></remarks>
    Private Function ProcessIncBin(szLine As String, ByRef szProcessIncBinError As String) As Boolean

        ' Any exception here, including a non-numeric or overflowing Convert.ToInt32 argument, is
        ' reported as an invalid argument.
        Try

            'remove any comments from the line
            Dim nPos As Integer = InStr(szLine, ";")
            ' InStr is 1-based, so for "incbin x ; note" nPos is 10 and Left keeps the first 9
            ' characters, which trim to "incbin x".
            If nPos <> 0 Then
                szLine = Trim(Left(szLine, nPos - 1))
            End If

            'get the individual args
            Dim szArgs() As String = Trim(szLine.ToLower.Replace("incbin", "").Replace("INCBIN", "")).Split(",")

            'extract the filename
            Dim szFilename As String = Trim(szArgs(0))
            ' Quotes are stripped so quoted and bare names both work; the whole line was
            ' lowercased above, so the name and options are lowercase here.
            szFilename = szFilename.Replace("""", "")

            ' Only sprite, charset and screen design files get generated data; any other incbin
            ' falls through to the not-processed result.
            If szFilename.EndsWith(".spt", StringComparison.OrdinalIgnoreCase) = True Or szFilename.EndsWith(".cst", StringComparison.OrdinalIgnoreCase) = True Or szFilename.EndsWith(".sdd", StringComparison.OrdinalIgnoreCase) = True Then

                'does the filename contain full path?
                'if unix or windows ':' will be in pos2
                If InStr(szFilename, ":") = 0 Then

                    'no, add in the directory
                    szFilename = frmMain.m_project.Location & szFilename

                End If

                'check it exists
                If IO.File.Exists(szFilename) = False Then

                    'signal handled, invalid file name
                    szProcessIncBinError = gszNoFile
                    ' The file is checked before the argument count, so a bad path is reported
                    ' even if the arguments are also wrong.
                    Return False

                End If

                'we have a valid filename
                'ensure the correct number of args are present
                If szArgs.Count < 3 Then
                    ' Filename, first and last item are required, e.g. incbin "a.spt",1,4.
                    szProcessIncBinError = gszInvalidArgCount
                    Return False
                End If

                Dim bPadTo64Bytes As Boolean = False

                ' Non-numeric text throws here and is caught below as an invalid argument.
                Dim nStart As Integer = Convert.ToInt32(Trim(szArgs(1)))
                Dim nEnd As Integer = Convert.ToInt32(Trim(szArgs(2)))

                'is there a PadTo64 option as fourth arg
                If szArgs.Count >= 4 Then
                    ' The fourth argument is read as the pad flag for every type, but only sprites
                    ' use it; screens read it again as a gen option.
                    If Trim(szArgs(3)).ToLower.StartsWith("true") = True Then
                        bPadTo64Bytes = True
                    End If
                End If

                Const nFILETYPE_SPRITE As Integer = 1
                Const nFILETYPE_CHARSET As Integer = 2
                Const nFILETYPE_SCREENS As Integer = 3

                Dim nFileType As Integer = 0

                Dim nLowRange As Integer
                Dim nHighRange As Integer

                'determine low and high bounds for the given file type
                If szFilename.EndsWith(".spt", StringComparison.OrdinalIgnoreCase) Then
                    ' Ranges are inclusive: sprites 1-256 and screens 1-128 count from 1, charsets
                    ' 0-511 count from 0.
                    nFileType = nFILETYPE_SPRITE
                    nLowRange = 1
                    nHighRange = 256
                ElseIf szFilename.EndsWith(".cst", StringComparison.OrdinalIgnoreCase) Then
                    nFileType = nFILETYPE_CHARSET
                    nLowRange = 0
                    nHighRange = 511
                ElseIf szFilename.EndsWith(".sdd", StringComparison.OrdinalIgnoreCase) Then
                    nFileType = nFILETYPE_SCREENS
                    nLowRange = 1
                    nHighRange = 128
                End If

                'check within bounds
                If nStart < nLowRange Or nStart > nHighRange Or nEnd < nLowRange Or nEnd > nHighRange Or nStart > nEnd Then
                    ' Start must not exceed end, so a single item is given as start = end, e.g.
                    ' 5,5.
                    szProcessIncBinError = gszArgOutOfRange
                    Return False
                End If

                'defaults for datadraw
                Dim oGenOption As ScreenDataGenOptions = ScreenDataGenOptions.Both
                ' These defaults apply when a screens incbin has only three arguments.
                Dim oRLEOptions As cGenerator.GenOptions = cGenerator.GenOptions.None

                Select Case nFileType

                    Case nFILETYPE_SPRITE

                        If ProcessIncBinSprite(szFilename, nStart, nEnd, bPadTo64Bytes) = True Then
                            szProcessIncBinError = ""
                            Return True
                        Else
                            szProcessIncBinError = pszFileError
                            Return False
                        End If

                    Case nFILETYPE_CHARSET

                        If ProcessIncBinCharSet(szFilename, nStart, nEnd) = True Then
                            szProcessIncBinError = ""
                            Return True
                        Else
                            szProcessIncBinError = pszFileError
                            Return False
                        End If

                    Case nFILETYPE_SCREENS

                        'set the gen options
                        Dim szOption As String = ""

                        ' With four arguments the option may be either char/colour or
                        ' group/interleave; with five, char/colour must come first and
                        ' group/interleave second.
                        Select Case szArgs.Count

                            Case 3
                                'no options present
                                'default both and no RLE

                            Case 4
                                'include one gen option
                                szOption = Trim(szArgs(3).ToLower)

                                If szOption = "char" Then
                                    oGenOption = ScreenDataGenOptions.Chars
                                ElseIf szOption = "colour" Then
                                    oGenOption = ScreenDataGenOptions.Colours
                                ElseIf szOption = "group" Then
                                    oRLEOptions = cGenerator.GenOptions.GroupData
                                ElseIf szOption = "interleave" Then
                                    oRLEOptions = cGenerator.GenOptions.InterleaveData
                                Else
                                    szProcessIncBinError = gszInvalidArg
                                    Return False
                                End If

                            Case 5
                                'include two gen options
                                szOption = Trim(szArgs(3).ToLower)

                                If szOption = "char" Then
                                    oGenOption = ScreenDataGenOptions.Chars
                                ElseIf szOption = "colour" Then
                                    oGenOption = ScreenDataGenOptions.Colours
                                Else
                                    szProcessIncBinError = gszInvalidArg
                                    Return False
                                End If

                                szOption = Trim(szArgs(4).ToLower)

                                If szOption = "group" Then
                                    oRLEOptions = cGenerator.GenOptions.GroupData
                                ElseIf szOption = "interleave" Then
                                    oRLEOptions = cGenerator.GenOptions.InterleaveData
                                Else
                                    szProcessIncBinError = gszInvalidArg
                                    Return False
                                End If

                            ' Only counts above five reach here, since fewer than three are
                            ' rejected above; extra arguments are ignored and the defaults kept.
                            Case Else
                                'default both and no RLE

                        End Select

                        If ProcessIncBinScreens(szFilename, nStart, nEnd, oGenOption, oRLEOptions) = True Then
                            szProcessIncBinError = ""
                            Return True
                        Else
                            szProcessIncBinError = pszFileError
                            Return False
                        End If

                    Case Else

                        szProcessIncBinError = ""
                        Return True

                End Select

            End If

            'not processed here
            szProcessIncBinError = gszNoProcess
            szProcessIncBinError = ""
            Return False

        Catch ex As Exception

            szProcessIncBinError = gszInvalidArg

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Generates the sprite incbin code
    ''' </summary>
    ''' <param name="szFilename">Name of file</param>
    ''' <param name="nStart">First sprite</param>
    ''' <param name="nEnd">Last sprite</param>
    ''' <param name="bPadTo64Bytes">Option to pad each sprite to 64 bytes</param>
    ''' <returns></returns>
    Private Function ProcessIncBinSprite(ByVal szFilename As String, ByVal nStart As Integer, ByVal nEnd As Integer, ByVal bPadTo64Bytes As Boolean) As Boolean

        'initialise
        sbIncBinCode = New Text.StringBuilder()

        'use the sprite editor class to do this
        Dim frm As New dlgSpriteEdit
        ' GetIncBinData returns the literal "error" on failure, which is the only failure this
        ' method reports.
        Dim szData As String = ""

        'call our new function to do the work
        szData = frm.GetIncBinData(szFilename, nStart, nEnd, bPadTo64Bytes)

        'was there an error?
        If szData <> "error" Then
            sbIncBinCode.Append(szData)
        Else
            Return False
        End If

        'add a carriage return
        sbIncBinCode.AppendLine("")

        ' The dialog is only used to generate data and is never shown.
        frm.Dispose()

        Return True

    End Function

    ''' <summary>
    ''' Generates the charset incbin code
    ''' </summary>
    ''' <param name="szFilename">Name of charset file</param>
    ''' <param name="nStart">First char</param>
    ''' <param name="nEnd">Last char</param>
    ''' <returns></returns>
    Private Function ProcessIncBinCharSet(ByVal szFilename As String, ByVal nStart As Integer, ByVal nEnd As Integer) As Boolean

        'initialise
        sbIncBinCode = New Text.StringBuilder()

        'call our new function in the editor to do the work
        Dim frm As New dlgCharEdit

        ' The result is not checked and True is always returned, so charset failures reach the
        ' caller only as exceptions, reported as an invalid argument.
        sbIncBinCode.Append(frm.GetIncBinData(szFilename, nStart, nEnd))

        frm.Dispose()

        Return True

    End Function

    ''' <summary>
    ''' Generates the screens incbin code
    ''' </summary>
    ''' <param name="szFilename">Name of screens file</param>
    ''' <param name="nStart">First screen</param>
    ''' <param name="nEnd">Last screen</param>
    ''' <param name="oGenOption">Option to produce characters,colours or both</param>
    ''' <param name="oRLEOptions">Option to produce standard,group,interleave</param>
    ''' <returns></returns>
    Private Function ProcessIncBinScreens(ByVal szFilename As String, ByVal nStart As Integer, ByVal nEnd As Integer, ByVal oGenOption As ScreenDataGenOptions, ByVal oRLEOptions As cGenerator.GenOptions) As Boolean

        'initialise
        sbIncBinCode = New Text.StringBuilder()

        'call our new function in the editor to do the work
        Dim frm As New frmScreenDesigner

        'get the data
        Dim szChars As String = ""
        Dim szColours As String = ""

        frm.GetIncBinData(szFilename, nStart, nEnd, szChars, szColours, oRLEOptions, oGenOption)

        m_nScreenDataLines = 0
        m_nColourDataLines = 0

        Dim nChar As Integer
        For nChar = 0 To szChars.Length - 1
            ' Counting carriage returns (code 13) gives one per generated line, e.g. "a" & vbCrLf
            ' & "b" & vbCrLf counts 2.
            If Asc(szChars(nChar)) = 13 Then m_nScreenDataLines += 1
        Next

        For nChar = 0 To szColours.Length - 1
            If Asc(szColours(nChar)) = 13 Then m_nColourDataLines += 1
        Next

        'save the data
        If oGenOption = ScreenDataGenOptions.Both Or oGenOption = ScreenDataGenOptions.Colours Then sbIncBinCode.AppendLine(szColours)
        ' With Both, the colour data is written before the character data.
        If oGenOption = ScreenDataGenOptions.Both Or oGenOption = ScreenDataGenOptions.Chars Then sbIncBinCode.AppendLine(szChars)

        Return True

    End Function


End Class
