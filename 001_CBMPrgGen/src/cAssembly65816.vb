' Parses 65816 assembler directives and tracks the include stack. Each parser strips a trailing
' ";" comment, removes the directive keyword and reads what is left, returning 0 on success or a
' negative error code. LONGA records each accumulator-width change at the current program address.
' ZPOPT and Warning only set flags. INCBIN streams bytes from a binary file into the current
' program through Push. cAssemblyFile holds one source file's lines and reading position, and
' DetectCircularIncludes scans the stack of these; Option Compare Text makes every "=" string
' comparison here case-insensitive.
Option Compare Text

Partial Public Class Assembler65816



#Region "ASSEMBLER DIRECTIVES"

    ''' <summary>
    ''' Any non-empty argument other than "on" turns the mode off, so "longa xyz" means off. An
    ''' empty argument returns -56 before any state changes or any transition is recorded.
    ''' </summary>
    Private Function ParseLONGA(ByVal szTempLine As String) As Integer
        Dim nIndex As Integer
        Dim nPC As Integer

        nIndex = InStr(szTempLine, ";", CompareMethod.Text)
        If nIndex <> 0 Then
            szTempLine = Trim(Left(szTempLine, nIndex - 1))
        End If

        ' Replace removes every occurrence of the keyword, ignoring case, so "LONGA ON" becomes
        ' "on".
        szTempLine = Trim(Replace(szTempLine, "longa", "", 1, -1, CompareMethod.Text)).ToLower

        If Trim(szTempLine) <> "" Then
            If szTempLine = "on" Then
                m_bLongAActive = True
            Else
                m_bLongAActive = False
            End If
        Else
            Return -56
        End If
        ' This is the address the next emitted byte will take: start plus bytes emitted so far,
        ' e.g. start $1000 and size $20 give $1020.
        nPC = m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize

        If m_bLongAActive Then
            ' A transition is added on every directive, even when the state does not change, so
            ' repeated directives leave duplicate entries.
            cLongAITransitions.Add(New cLongAITrans(nPC, LongAITransType.TypeLONGA, LongAITransStatus.longAION))
        Else
            cLongAITransitions.Add(New cLongAITrans(nPC, LongAITransType.TypeLONGA, LongAITransStatus.longAIOFF))

        End If
        Return 0
    End Function
    ''' <summary>
    ''' Only an exact "on" or "off" is accepted; anything else, including empty, returns -48 and
    ''' leaves the flag unchanged.
    ''' </summary>
    Private Function ParseZPOpt(ByVal szTempLine As String) As Integer
        Dim nIndex As Integer

        nIndex = InStr(szTempLine, ";", CompareMethod.Text)
        If nIndex <> 0 Then
            szTempLine = Trim(Left(szTempLine, nIndex - 1))
        End If

        szTempLine = Trim(Replace(szTempLine, "zpopt", "", 1, -1, CompareMethod.Text)).ToLower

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
    ''' <summary>
    ''' Sets the warnings flag held on frmMain, which outlives this assembly run; a bad argument
    ''' returns -50.
    ''' </summary>
    Private Function ParseNoWarn(ByVal szTempLine As String) As Integer
        Dim nIndex As Integer

        nIndex = InStr(szTempLine, ";", CompareMethod.Text)
        If nIndex <> 0 Then
            szTempLine = Trim(Left(szTempLine, nIndex - 1))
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
    ''' <summary>
    ''' Expects "incbin file[,offset[,count]]" and returns -6 if no start address has been set yet.
    ''' </summary>
    Private Function ParseIncBin(ByVal szTempLine As String) As Integer
        Dim nIndex As Integer
        Dim szFilename As String = ""
        Dim i As Integer = 0
        Dim nStartAddress As Integer = 0 'For Include binary
        Dim nEndAddress As Integer = 0 'For Include binary

        'Needs to start with a PROGRAM directive
        If Not m_bGotStartAddress Then
            Return -6
        End If

        'Remove any comments
        nIndex = InStr(szTempLine, ";", CompareMethod.Text)
        If nIndex <> 0 Then
            szTempLine = Trim(Left(szTempLine, nIndex - 1))
        End If

        'Get Incbin line
        szTempLine = Trim(Replace(szTempLine, "incbin", "", 1, -1, CompareMethod.Text))
        Dim slines() As String = (szTempLine).Split(CChar(","))

        If (slines.GetUpperBound(0) + 1) = 0 Then
            Return -25
        End If

        'Extract file to be included
        szFilename = slines(0)

        'Remove quotes
        szFilename = Replace(szFilename, Chr(34), "", 1, -1, CompareMethod.Text)

        ' A name without a colon is taken as relative to the project folder, e.g. "gfx\a.bin"
        ' becomes Location + "gfx\a.bin".
        If InStr(szFilename, ":", CompareMethod.Text) = 0 Then
            szFilename = frmMain.m_project.Location + szFilename
        End If

        ' Names ending in .spt, .cst or .sdd skip the whole block, so nothing is emitted and 0 is
        ' returned.
        If Not (szFilename.EndsWith(".spt", StringComparison.OrdinalIgnoreCase)) And
            Not (szFilename.EndsWith(".cst", StringComparison.OrdinalIgnoreCase)) And
            Not (szFilename.EndsWith(".sdd", StringComparison.OrdinalIgnoreCase)) Then


            If Not System.IO.File.Exists(szFilename) Then
                Return -24
            End If

            ' One extra field sets only the offset; two set offset and count; with three or more
            ' extra fields both stay 0.
            If slines.GetUpperBound(0) = 1 Then
                nStartAddress = StringToNum(slines(1))
                nEndAddress = 0
            End If
            If slines.GetUpperBound(0) = 2 Then
                nStartAddress = StringToNum(slines(1))
                nEndAddress = StringToNum(slines(2))
            End If

            Dim nLength As Integer = My.Computer.FileSystem.GetFileInfo(szFilename).Length
            Dim nFileLength As Integer = nLength
            ' The address-range check uses the count when given, otherwise the full file length
            ' even if an offset is set.
            If nEndAddress > 0 Then
                nLength = nEndAddress
            End If

            If (m_cPrograms(m_nCurrentPrg).m_nStartAddress + m_cPrograms(m_nCurrentPrg).m_nSize + nLength) > MAX_ADDRESS Then
                Return -26
            End If

            If nStartAddress < 0 Or nEndAddress < 0 Then
                Return -25
            End If
            If nStartAddress > nFileLength Or nEndAddress > nFileLength Then
                Return -25
            End If

            ' Example: a 100-byte file with offset 40 and count 70 gives 110 > 100, so -25; count
            ' 60 passes.
            If nStartAddress + nEndAddress > nFileLength Then
                Return -25
            End If

            Dim fs As New System.IO.FileStream(szFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim reader As New System.IO.BinaryReader(fs)
            Dim repeat As Boolean = True

            Try
                'Read initial part of file
                For i = 0 To nStartAddress - 1
                    reader.ReadByte()
                Next

                i = 0

                ' With no count given, the copy runs until end of file.
                If nEndAddress = 0 Then
                    ' Example: a 100-byte file with offset 40 copies the remaining 60 bytes.
                    nEndAddress = nFileLength - nStartAddress
                End If

                ' Each byte is handed to Push; an EndOfStreamException from ReadByte ends the copy
                ' early.
                While repeat And i < nEndAddress
                    Push(reader.ReadByte, True)
                    i = i + 1
                End While
            Catch endOfFile As IO.EndOfStreamException
                repeat = False

            End Try

            reader.Close()
            fs.Close()
        End If
        'Add the included binary to program
        'Read each byte and assemble
        Return (0)

    End Function

#End Region

    Private Enum Evaluation As Integer
        None = 0
        Add = 1
        Subtract = 2
        Multiply = 3
        Divide = 4
    End Enum

    ''' <summary>
    ''' Returns True when the name already sits on the stack at a lower level than the current file,
    ''' i.e. a file including one of its includers.
    ''' </summary>
    Private Function DetectCircularIncludes(ByVal szFilename As String) As Boolean
        For Each AssemblyFile As cAssemblyFile In m_lAssemblyStack
            If szFilename = AssemblyFile.FileName And AssemblyFile.FileLevel < m_nCurrentFileLevel Then
                Return True
            End If
        Next
        Return False
    End Function
End Class


''' <summary>
''' Per-file state for one entry on the include stack: its lines, current line, nesting level, size
''' and scope.
''' </summary>
Public Class cAssemblyFile
    Private m_szLines() As String
    Private m_szFileName As String
    Private m_nLastLineNumber As Integer
    Private m_nCurrentLine As Integer
    Private m_nFileLevel As Integer
    Private m_nSize As Integer
    Private m_szScope As String

    Public Property Size As Integer
        Get
            Return m_nSize
        End Get
        Set(ByVal value As Integer)
            m_nSize = value
        End Set
    End Property
    Public Property FileLevel As Integer
        Get
            Return m_nFileLevel
        End Get
        Set(ByVal value As Integer)
            m_nFileLevel = value
        End Set
    End Property

    Public Property CurrentLine As Integer
        Get
            Return m_nCurrentLine
        End Get
        Set(ByVal value As Integer)
            m_nCurrentLine = value
        End Set
    End Property

    Public Property Scope As String
        Get
            Return m_szScope
        End Get
        Set(ByVal value As String)
            m_szScope = value
        End Set
    End Property

    Public Property FileName As String
        Get
            Return m_szFileName
        End Get
        Set(ByVal value As String)
            m_szFileName = value
        End Set
    End Property
    Public Property LastLineNumber As Integer
        Get
            Return m_nLastLineNumber
        End Get
        Set(ByVal value As Integer)
            m_nLastLineNumber = value
        End Set
    End Property

    Public Property Source As String()
        Get
            Return m_szLines
        End Get
        Set(ByVal value As String())
            m_szLines = value
        End Set
    End Property

    ''' <summary>
    ''' Source keeps the array reference it is given, so it shares lines with the caller rather than
    ''' a copy.
    ''' </summary>
    Sub New(ByVal szFileName As String, ByVal nLastLineNum As Integer, ByRef szLines() As String)
        m_szFileName = szFileName
        m_nLastLineNumber = nLastLineNum
        m_szLines = szLines
        m_nCurrentLine = 0
        m_nSize = 0
    End Sub

    Sub New()
        m_nCurrentLine = 0
        m_nSize = 0
    End Sub
End Class
