Option Compare Text

#Region " Imports "

Imports System.Collections.Generic
Imports System.IO
Imports MathParserNet

#End Region

Partial Public Class cAssembler

	' multipart programs with several start addresses
	' as some of these files need to know where they are loaded before you can include
	' it in the assembly.

	' --------------------- Debug stuff
	' ------------------------------------
	Private Enum Evaluation
		None = 0
		Add
		Subtract
		Multiply
		Divide
	End Enum

#Region " Expression "


#End Region	' Expression

#Region "Parse Charmap"

	''' <summary>
	''' Accepts "charmap on", "charmap off" or three comma-separated parts, and any other count
	''' returns -67. Everything from the first ';' on is dropped, even inside quotes.
	''' </summary>
	Private Function ParseCharMap(ByVal szTempLine As String) As Integer
		Try
			Dim nCommentIndex As Integer
			nCommentIndex = InStr(szTempLine, ";", CompareMethod.Text)
			If nCommentIndex <> 0 Then
				szTempLine = Trim(Microsoft.VisualBasic.Left(szTempLine, nCommentIndex - 1))
			End If

			' Must be 1, or three parts
			Dim szParams() As String
			szTempLine = Trim(Replace(szTempLine, "charmap", "", 1, -1, CompareMethod.Text))
			szParams = szTempLine.Split(",")
			Select Case szParams.Count
				Case 1
					If szParams(0).ToLower = "on" Then
						frmMain.m_bCustomCharMap = True
					ElseIf szParams(0).ToLower = "off" Then
						frmMain.m_bCustomCharMap = False
					Else
						Return -67
					End If
				Case 3
					Dim ansi As Integer = 0
					Dim petscii As Integer = 0
					' A leading "$" selects hexadecimal, so "$41" and "65" give the same value.
					' Anything unparsable throws and falls to the Catch.
					If szParams(1).StartsWith("$") Then
						ansi = Convert.ToInt32(szParams(1).Remove(0, 1), 16)
					Else
						ansi = Convert.ToInt32(szParams(1))
					End If
					If szParams(2).StartsWith("$") Then
						petscii = Convert.ToInt32(szParams(2).Remove(0, 1), 16)
					Else
						petscii = Convert.ToInt32(szParams(2))
					End If
					' The first part is passed on untrimmed, and adding any mapping also turns the
					' custom map on.
					oCharTrans.AddCharMapping(szParams(0), ansi, petscii)
					frmMain.m_bCustomCharMap = True

				Case Else
					Return -67
			End Select

			Return 0
		Catch ex As Exception
			Return -67
		End Try

	End Function

#End Region

#Region "Parse Incasm"
	Private Function ParseIncAsm(ByVal szTempLine As String) As Integer
		Try
			Dim nCommentIndex As Integer
			nCommentIndex = InStr(szTempLine, ";", CompareMethod.Text)
			If nCommentIndex <> 0 Then
				szTempLine = Trim(Microsoft.VisualBasic.Left(szTempLine, nCommentIndex - 1))
			End If
			' Lowercased first because String.Replace below is case-sensitive, and the file name
			' is lowercased with it.
			szTempLine = szTempLine.ToLower
			Dim parts() As String = szTempLine.Split(" ")
			' Needs at least one word after the directive, otherwise -44.
			If parts.Count < 2 Then
				Return -44
			End If
			Dim szFilename As String = Trim(Replace(szTempLine, "incasm", "", 1, 1))
			szFilename = szFilename.Replace("""", "")
			' A path without ":\" is taken relative to the project folder.
			If Not szFilename.Contains(":\") Then
				szFilename = frmMain.m_project.Location + szFilename
			End If
			If Not File.Exists(szFilename) Then
				Return -43
			End If
			' With Option Compare Text this comparison ignores case. Including the file being
			' assembled returns -46, and a file further up the include chain returns -45.
			If m_oCurrentAssemblySource.FileName = szFilename Then
				Return -46
			End If

			' Detect circular include statements (return false if no circular inlude detected, otherwise true
			If DetectCircularIncludes(szFilename) Then
				Return -45
			End If
			Dim szSource() As String = IO.File.ReadAllLines(szFilename)
			' Okay, we can now process an include file (without calling ourselves again)
			' Store the next Line after the .INCASM statement.
			m_oCurrentAssemblySource.LastLineNumber = m_oCurrentAssemblySource.CurrentLine
			' The including file's line, scope and error line number are saved before the Push
			' below.
			m_oCurrentAssemblySource.Scope = m_szCurrentScope
			m_nIncAsmLineNumber = m_nErrLineNo
			m_lAssemblyStack.Push(m_oCurrentAssemblySource)

			frmMain.m_szFileBuildList.Add(szFilename)

			m_oCurrentAssemblySource = New cAssemblyFile
			m_oCurrentAssemblySource.FileName = szFilename
			m_oCurrentAssemblySource.Source = szSource
			m_oCurrentAssemblySource.LastLineNumber = 0	' First line of the new file
			m_oCurrentAssemblySource.CurrentLine = -1
			' The new file gets the current level, and the level then rises for
			' DetectCircularIncludes to compare against.
			m_oCurrentAssemblySource.FileLevel = CInt(m_nCurrentFileLevel)
			m_nCurrentFileLevel += 1


			' Error line numbers now count from the start of the included file.
			m_nErrLineNo = 1
			' Extract macro's if there are any.
			Dim cMacroErrors As Collection = ExtractMacroDefinitions(m_oCurrentAssemblySource.Source)
			' Only the first recognised macro error is logged and returned, and the new file stays
			' current.
			If cMacroErrors.Count Then
				For Each err As cMacroError In cMacroErrors
					Select Case err.m_nError
						Case -33
							frmMain.m_Logger.LogError("No Matching End Definition " + err.m_szName, m_oCurrentAssemblySource.FileName, err.m_nLine)
							Return -33
						Case -32
							frmMain.m_Logger.LogError("No Matching Start Definition " + err.m_szName, m_oCurrentAssemblySource.FileName, err.m_nLine)

							Return -32
						Case -34
							frmMain.m_Logger.LogError("Macro already defined " + err.m_szName, m_oCurrentAssemblySource.FileName, err.m_nLine)

							Return -34
					End Select
				Next
			End If
			m_bProcessedIncAsm = True
			Return 0

		Catch ex As Exception
			Return -43
		End Try

	End Function
#End Region

#Region "Parse Emulator"
	Private Function ParseEmulator(ByVal szTempLine As String) As Integer
		Return 0
	End Function
#End Region

#Region " Parse PadByte "
	''' <summary>
	''' Accepts "$" hex or a decimal number, and anything else returns -78. The value becomes the
	''' project's padding byte.
	''' </summary>
	Private Function ParsePadByte(ByVal szTempLine As String) As Integer
		Dim nValue As Integer = 0

		Dim nCommentIndex As Integer
		nCommentIndex = InStr(szTempLine, ";", CompareMethod.Text)
		If nCommentIndex <> 0 Then
			szTempLine = Trim(Microsoft.VisualBasic.Left(szTempLine, nCommentIndex - 1))
		End If
		szTempLine = Trim(Replace(szTempLine, "Padbyte", "", 1, -1, CompareMethod.Text)).ToLower
		If szTempLine.StartsWith("$") Then
			szTempLine = Trim(szTempLine.Replace("$", ""))
			If Not Integer.TryParse(szTempLine, System.Globalization.NumberStyles.HexNumber, Nothing, nValue) Then
				Return -78
			End If
		ElseIf IsNumeric(szTempLine) Then
			Integer.TryParse(szTempLine, nValue)
		Else
			Return -78
		End If

		' See if we got a valid value
		If nValue < 0 Or nValue > 255 Then
			Return -78
		End If

		frmMain.m_project.PaddingByte = nValue
		Return 0
	End Function

#End Region

#Region " ZpOpt "
	' zpopt <n,m,...>
	Private Function ParseZPOpt(ByVal szTempLine As String) As Integer
		Dim nCommentIndex As Integer
		nCommentIndex = InStr(szTempLine, ";", CompareMethod.Text)
		If nCommentIndex <> 0 Then
			szTempLine = Trim(Microsoft.VisualBasic.Left(szTempLine, nCommentIndex - 1))
		End If
		szTempLine = Trim(Replace(szTempLine, "zpopt", "", 1, -1, CompareMethod.Text)).ToLower
		' Only the exact words on or off are accepted. Anything else returns -48 and leaves the
		' setting unchanged.
		If szTempLine = "on" Or szTempLine = "off" Then
			If szTempLine = "on" Then
				m_bOptimiseZP = True
			Else
				m_bOptimiseZP = False
			End If
		Else
			Return -48
		End If

		Return 0
	End Function

#End Region

#Region " .Debug "
	' .Debug "string"
	' .Debug var
	' .Debug option pass n (outputs debug info on pass n) 0 = all passes
	' .Debug option auto on | off
	' .Debug option base hex | dec

	Private Function ParseDebug(ByVal szTempLine As String) As Integer
		' The first five characters, the directive name, are dropped so the rest starts at the
		' argument.
		Try
			' Remove debug from str
			szTempLine = Trim(szTempLine.Remove(0, 5))
			Dim szDebugStr As String = ""

			' A quoted argument is printed literally with all quotes removed.
			If szTempLine.StartsWith(Chr(34)) Then
				szDebugStr = szTempLine.Replace(Chr(34), "")
			Else
				' This is a label so get its value
				Dim nValue As Integer = 0
				GetVarLabelValue(szTempLine.Replace(Chr(34), ""), nValue)

				' We have a variable or Option so....
				Dim parts() As String = szTempLine.Split(" ")
				' If we have *( option ) then set option
				If parts(0).ToLower = "option" Then
					' Pass, Auto or Base
					Select Case parts(1).ToLower
						Case "highlight"
							If parts(2).ToLower = "on" Then
								m_bDebugHighlight = True
							Else
								m_bDebugHighlight = False
							End If
						Case "auto"
							If parts(2).ToLower = "on" Then
								m_bDebugAuto = True
							Else
								m_bDebugAuto = False
							End If
						Case "base"
							If parts(2).ToLower = "hex" Then
								m_bDebugBaseHex = True
							Else
								m_bDebugBaseHex = False
							End If
						Case "pass"
							' Pass numbers outside 1 to 3 become 0, which prints on every pass.
							m_nDebugPass = CInt(Val(parts(2)))
							If (m_nDebugPass < 1 Or m_nDebugPass > 3) Then
								m_nDebugPass = 0
							End If
					End Select
					Return 0
				Else
					' Display the debug info according to setitings from option
					If m_bDebugAuto Then
						' Auto mode prefixes the name, e.g. "count=$002A" in hex or "count=42" in
						' decimal.
						If m_bDebugBaseHex Then
							szDebugStr = parts(0) & "=$" & nValue.ToString("X4")
						Else
							szDebugStr = parts(0) & "=" & nValue.ToString
						End If
					Else
						If m_bDebugBaseHex Then
							szDebugStr = nValue.ToString("X4")
						Else
							szDebugStr = nValue.ToString
						End If
					End If
				End If
			End If
			' Prints only on the selected pass, or on all passes when the pass is 0. Option lines
			' return earlier and print nothing.
			If (m_nPass = m_nDebugPass) Or (m_nDebugPass = 0) Then
				frmMain.m_Logger.LogOutput(szDebugStr, m_bDebugHighlight)
			End If
		Catch ex As Exception

		End Try
	End Function
#End Region

#Region " Parse Export "

	' export <label>
	Private Function ParseExport(ByVal szTempLine As String) As Integer
		Dim nCommentIndex As Integer
		nCommentIndex = InStr(szTempLine, ";", CompareMethod.Text)
		If nCommentIndex <> 0 Then
			szTempLine = Trim(Microsoft.VisualBasic.Left(szTempLine, nCommentIndex - 1))
		End If

		' Only pass 1 records exports, so each directive adds one entry per build.
		If m_nPass <> 1 Then
			Return 0
		End If
		' just put it in a list for now.
		szTempLine = Trim(Replace(szTempLine, "export", "", 1, -1, CompareMethod.Text)).ToLower
		If Trim(szTempLine) = "" Then
			Return -62
		End If
		' The label is stored lowercased, with the current line number in its address field and no
		' scope.
		frmMain.m_cExportList.Add(New cLabel(szTempLine, m_nErrLineNo, "", "", -1, False), Nothing, Nothing, Nothing)

		Return 0
	End Function

#End Region

#Region " DebugStartAddress "
	' DebugStartAddress n
	' DebugStartAddress label

	Private Function ParseDebugAddress(ByVal szTempLine As String) As Integer
		' Acts only after pass 2, and earlier passes return 0 without checking the argument.
		If m_nPass <= 2 Then
			Return 0
		End If
		Dim nCommentIndex As Integer
		nCommentIndex = InStr(szTempLine, ";", CompareMethod.Text)
		If nCommentIndex <> 0 Then
			szTempLine = Trim(Microsoft.VisualBasic.Left(szTempLine, nCommentIndex - 1))
		End If
		szTempLine = Trim(Replace(szTempLine, "debugstartaddress", "", 1, -1, CompareMethod.Text)).ToLower
		If Trim(szTempLine) = "" Then
			Return -76
		End If
		Dim nValue As Integer = 0
		' A known label wins, and otherwise the text goes to the expression parser.
		If GetVarLabelValue(szTempLine, nValue) Then
			frmMain.m_nDebuggerStartAddress = nValue
		Else
			' either an expression or a number...
			szTempLine = CStr(m_oExpression.ParseExpression(szTempLine))
			' Any parser status other than NoError clears the start address to -1 and still returns 0.
			If m_oExpression.GetLastParserError <> ExpressionParser.PARSER_ERROR.NoError Then
				frmMain.m_nDebuggerStartAddress = -1
				Return 0
			ElseIf Integer.TryParse(szTempLine, nValue) Then
				frmMain.m_nDebuggerStartAddress = nValue
			End If
		End If
		Return 0
	End Function

#End Region

#Region " Watch "
	Private Function ParseWatch(ByVal szTempLine As String) As Integer
		' Watches are only recorded after pass 2.
		If m_nPass <= 2 Then
			Return 0
		End If
		Dim nCommentIndex As Integer
		nCommentIndex = InStr(szTempLine, ";", CompareMethod.Text)
		If nCommentIndex <> 0 Then
			szTempLine = Trim(Microsoft.VisualBasic.Left(szTempLine, nCommentIndex - 1))
		End If
		Dim nValue As Integer = 0
		szTempLine = Trim(Replace(szTempLine, "watch", "", 1, -1, CompareMethod.Text)).ToLower
		If Trim(szTempLine) = "" Then
			Return -66
		End If
		Dim parts() As String = szTempLine.Split(",")
		Dim szComment As String = ""
		' A second comma part becomes the watch comment. With more than two parts the whole text
		' is evaluated.
		Select Case parts.Count
			Case 1
				szTempLine = parts(0)
			Case 2
				szTempLine = parts(0)
				szComment = parts(1)
		End Select
		' The expression is kept as written for display before it is replaced by its value.
		Dim szExpression As String = szTempLine
		' either an expression or a number...
		szTempLine = CStr(m_oExpression.ParseExpression(szTempLine))
		' A failed evaluation is skipped silently and returns 0.
		If m_oExpression.GetLastParserError <> ExpressionParser.PARSER_ERROR.NoError Then
			Return 0
		Else
			nValue = Convert.ToInt32(szTempLine, 10)
			frmMain.m_lWatchList.Add(New cWatch(szExpression, nValue, szComment))
		End If

		Return 0
	End Function

#End Region

#Region "NoWarn"
	' Nowarn <on | off>
	Private Function ParseNoWarn(ByVal szTempLine As String) As Integer
		Dim nCommentIndex As Integer
		nCommentIndex = InStr(szTempLine, ";", CompareMethod.Text)
		If nCommentIndex <> 0 Then
			szTempLine = Trim(Microsoft.VisualBasic.Left(szTempLine, nCommentIndex - 1))
		End If
		szTempLine = Trim(Replace(szTempLine, "Warning", "", 1, -1, CompareMethod.Text)).ToLower
		If szTempLine = "on" Or szTempLine = "off" Then
			If szTempLine = "on" Then
				frmMain.m_bWarnings = True
			Else
				frmMain.m_bWarnings = False
			End If
		Else
			Return -50
		End If
		Return 0
	End Function

#End Region

#Region " IncBin "

	' IncBin "filename" start,len
	' IncBin "filename" <start, len | Start, End | EndAddr-StartAddr>
	' IncBin loads data from a file to the pseudo program counter so that
	' you can include the required data in you assembly listing.
	' start and len specify a position in the file from which to start reading from
	' and a length of data to read in
	' if length is ommited then the entire file is read from the start address
	' if start is >= 0 then start reading from the file at a relative position within the file
	' IncBin "Filename",n (skip the first 2 bytes & read in the rest of the file starting at byte 3
	Private Function ParseIncBin(ByVal szTempLine As String) As Integer

		' Data is pushed at the current program counter, so a start address must already be set,
		' otherwise -6.
		If m_bGotStartAddress = False Then
			Return -6
		End If
		Dim szFilename As String = ""
		Dim nFileStartIndex As Integer = 0
		Dim nFileLength As Integer = 0

		Dim nCommentIndex As Integer
		nCommentIndex = InStr(szTempLine, ";", CompareMethod.Text)
		If nCommentIndex <> 0 Then
			szTempLine = Trim(Microsoft.VisualBasic.Left(szTempLine, nCommentIndex - 1))
		End If
		szTempLine = Trim(Replace(szTempLine, "incbin", "", 1, -1, CompareMethod.Text))

		' Find out how many parameters we've got
		Dim cParams As List(Of String) = MiscFunctions.GetIncParams(szTempLine)

		Dim szParms() As String = cParams.ToArray

		' No parameters at all returns -25.
		If szParms.GetUpperBound(0) + 1 = 0 Then
			Return -25
		End If

		' Get the filename
		szFilename = szParms(0)
		szFilename = Replace(szFilename, Chr(34), "", 1, -1, CompareMethod.Text)
		szFilename = szFilename.Replace(Chr(34), "")
		If InStr(szFilename, ":", CompareMethod.Text) = 0 Then
			szFilename = frmMain.m_project.Location + szFilename
		End If


		' Is it a valid file
		If szFilename.EndsWith(".spt", StringComparison.OrdinalIgnoreCase) Or szFilename.EndsWith(".cst", StringComparison.OrdinalIgnoreCase) Or szFilename.EndsWith(".sdd", StringComparison.OrdinalIgnoreCase) Then
			' These three extensions return 0 without reading the file or pushing any bytes.
			Return 0
		Else
			If Not File.Exists(szFilename) Then
				Return -24
			End If
		End If

		' Now get the data from the file.
		' read nLength amount of chars from the file at nFileStartIndex and return it.
		' the arraylist is used to load data into the program
		' this routine should only be used for small amounts of data, and for
		' large files, the code size of the resultant program should always
		' take this into consideration.

		If szParms.GetUpperBound(0) = 1 Then
			' One extra parameter sets the start offset and reads to the end, and two set offset
			' and length. A length of 0 also means the rest of the file.
			nFileStartIndex = AssemblerFunction.StringToNum(szParms(1))
			nFileLength = 0
		End If
		If szParms.GetUpperBound(0) = 2 Then
			nFileStartIndex = AssemblerFunction.StringToNum(szParms(1))
			nFileLength = AssemblerFunction.StringToNum(szParms(2))
		End If
		Dim fil As FileInfo = My.Computer.FileSystem.GetFileInfo(szFilename)
		fil.Refresh()
		Dim nFileSize As Integer = CInt(fil.Length)
		' Check the entire program is less than 64K
		If m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize + If(nFileLength = 0, nFileSize - nFileStartIndex, nFileLength) > &HFFFF Then
			Return -26
		End If
		If nFileStartIndex < 0 Or nFileLength < 0 Then
			Return -25
		End If

		' An offset equal to the file size is allowed and reads nothing.
		If nFileStartIndex > nFileSize Or nFileLength > nFileSize Then
			Return -25
		End If

		' need to make sure that the length is < the file length
		If nFileStartIndex + nFileLength > nFileSize Then
			Return -25
		End If
		Dim oFileStream As New FileStream(szFilename, FileMode.Open, FileAccess.Read)
		Dim oBinaryFileReader As New BinaryReader(oFileStream)
		Dim blnFoundEOF As Boolean = True
		' Now read in the binary data from the file
		Try
			' Skipped bytes are read and discarded one at a time.
			Dim nLoop As Integer
			' Need to check this start address against the length of the file...
			For nLoop = 0 To nFileStartIndex - 1
				oBinaryFileReader.ReadByte()
			Next

			nLoop = 0
			' 70000 exceeds any file that passed the 64K check, so reading stops at end of file,
			' where the EndOfStreamException ends the loop.
			If nFileLength = 0 Then nFileLength = 70000 ' If nFileLength = 0 the use all data
			Do While blnFoundEOF And nLoop < nFileLength
				Push(oBinaryFileReader.ReadByte, True)
				nLoop = nLoop + 1
			Loop
		Catch e As EndOfStreamException
			blnFoundEOF = False
		End Try

		oBinaryFileReader.Close()
		oFileStream.Close()

		Return 0
	End Function

#End Region

#Region " Support Routines "

	' Is It A file We've Included elsewhere!
	Private Function DetectCircularIncludes(ByVal szFilename As String) As Boolean
		' This uses the assembly stack and compares to see that we have already included into a lower
		' level file
		For Each oAssembler As cAssemblyFile In m_lAssemblyStack
			' Matches only stacked files at a lower level than the current one, and ignores case
			' under Option Compare Text.
			If (szFilename = oAssembler.FileName) And (oAssembler.FileLevel < m_nCurrentFileLevel) Then
				Return True
			End If
		Next
		Return False
	End Function

#End Region

End Class
