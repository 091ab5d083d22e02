Imports System.Text
Imports System.Xml
Imports CBMPrgGen.cInstruction

Partial Public Class c6510CPU
    Private m_AReg As Integer
    Private m_XReg As Integer
    Private m_YReg As Integer
    Private m_SRReg As Integer
    Private m_SPReg As Integer
    Private m_PCReg As Integer
    Private m_CycleCount As Integer
    Private m_PreviousPCReg As Integer
    Private m_byBuffer(65535) As Byte
    Private m_szBuffer As System.Text.StringBuilder
    Private m_szSource() As String = {""}
    Public m_bGotText As Boolean
    Private cInsts As Collection
    Private m_lWatchList As List(Of WatchInfo)
    Private m_cBreakPoints As Collection
    Private m_cLabels As Collection
    Private m_bKeepRunning As Boolean
    Public m_nLastInstructionCycles As Integer
    Public m_bPageBoundaryCrossed As Boolean
    Private m_szDebugWinSave As String
    Public m_bExecute As Boolean
    Private m_eHaltReason As Constants.DBGHaltReason
    Public m_bGetEffectiveAddress As Boolean = False
    Private m_szEABlank As String = "Effective Address : ----"
    Private m_szEA As String = "Effective Address : $"
    Private m_szAA As String = "Address : $"
    Private m_szEffectiveAddress As String = ""
    Public m_bSkipKernal As Boolean = My.Settings.cfgSkipKernalCalls

    Public Property CycleCount As Integer
        Set(ByVal Value As Integer)
            m_CycleCount = Value
        End Set
        Get
            Return m_CycleCount
        End Get
    End Property

    Public ReadOnly Property EffectiveAddress As String
        Get
            Dim eAddress As Integer = 0
            If m_szEffectiveAddress.Contains("$") Then
                eAddress = Convert.ToInt32(m_szEffectiveAddress.Split("$"c)(1), 16)

                Dim eVal As String = m_byBuffer(eAddress).ToString("X2")
                Return m_szEffectiveAddress & ":$" & eVal
            End If

            Return m_szEffectiveAddress

        End Get
    End Property

    Public Property PreviousPCReg As Integer
        Set(ByVal Value As Integer)
            m_PreviousPCReg = Value
        End Set
        Get
            Return m_PreviousPCReg
        End Get
    End Property

    Public Property SPReg As Integer
        Set(ByVal Value As Integer)
            m_SPReg = Value
        End Set
        Get
            Return m_SPReg
        End Get
    End Property

    Public Property SRReg As Integer
        Set(ByVal Value As Integer)
            m_SRReg = Value
        End Set
        Get
            Return m_SRReg
        End Get
    End Property

    Public Property PCReg As Integer
        Set(ByVal Value As Integer)
            m_PCReg = Value
        End Set
        Get
            Return m_PCReg
        End Get
    End Property

    Public Property AReg As Integer
        Set(ByVal Value As Integer)
            m_AReg = Value
        End Set
        Get
            Return m_AReg
        End Get
    End Property

    Public Property XReg As Integer
        Set(ByVal Value As Integer)
            m_XReg = Value
        End Set
        Get
            Return m_XReg
        End Get
    End Property

    Public Property YReg As Integer
        Set(ByVal Value As Integer)
            m_YReg = Value
        End Set
        Get
            Return m_YReg
        End Get
    End Property

    Private Sub SetCarryFlag()
        m_SRReg = m_SRReg Or 1
    End Sub

    Private Sub ClearCarryFlag()
        m_SRReg = m_SRReg And 254
    End Sub

    Private Function CarryFlagSet() As Boolean
        If (m_SRReg And 1) = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub SetZeroFlag()
        m_SRReg = m_SRReg Or 2
    End Sub

    Private Sub ClearZeroFlag()
        m_SRReg = m_SRReg And 253
    End Sub

    Private Function ZeroFlagSet() As Boolean
        If (m_SRReg And 2) = 2 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub SetInterruptFlag()
        m_SRReg = m_SRReg Or 4
    End Sub

    Private Sub ClearInterruptFlag()
        m_SRReg = m_SRReg And 251
    End Sub

    Private Function InterruptFlagSet() As Boolean
        If (m_SRReg And 4) = 4 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub SetDecimalFlag()
        m_SRReg = m_SRReg Or 8
    End Sub

    Private Sub ClearDecimalFlag()
        m_SRReg = m_SRReg And 247
    End Sub

    Private Function DecimalFlagSet() As Boolean
        If (m_SRReg And 8) = 8 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub SetBreakFlag()
        m_SRReg = m_SRReg Or 16
    End Sub

    Private Sub ClearBreakFlag()
        m_SRReg = m_SRReg And 239
    End Sub

    Private Function BreakFlagSet() As Boolean
        If (m_SRReg And 16) = 16 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub SetOverflowFlag()
        m_SRReg = m_SRReg Or 64
    End Sub

    Private Sub ClearOverflowFlag()
        m_SRReg = m_SRReg And 191
    End Sub

    Private Function OverflowFlagSet() As Boolean
        If (m_SRReg And 64) = 64 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub SetNegativeFlag()
        m_SRReg = m_SRReg Or 128
    End Sub

    Private Sub ClearNegativeFlag()
        m_SRReg = m_SRReg And 127
    End Sub

    Private Function NegativeFlagSet() As Boolean
        If (m_SRReg And 128) = 128 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function HaltReason() As Constants.DBGHaltReason
        Return m_eHaltReason
    End Function

    Public Sub New(ByVal nAddress As Integer)
        CreateInstructionList()
        m_AReg = 0
        m_XReg = 0
        m_YReg = 0
        m_SRReg = &H20
        m_SPReg = &HFF
        m_PCReg = nAddress
        m_PreviousPCReg = nAddress
        m_szBuffer = New System.Text.StringBuilder("")
        m_bGotText = False
        m_lWatchList = New List(Of WatchInfo)

        m_cLabels = New Collection
        m_cBreakPoints = New Collection
        m_bKeepRunning = True
        m_bExecute = True
        m_eHaltReason = Constants.DBGHaltReason.None
        AddDefaultWatches()
    End Sub

    Public Function LoadState(ByVal szFile As String) As Integer
        Dim cWatch As WatchInfo = Nothing
        Try

            Dim szElementName As String = ""
            Dim byMemoryDump As Byte() = New Byte(0) {}
            Dim szLabel As String = ""
            Dim nLabelValue As Integer
            Dim nAddress As Integer = 0

            DeleteBreakpoints()
            DeleteWatches()
            m_cLabels.Clear()

            Using reader As XmlTextReader = New XmlTextReader(szFile)
            reader.XmlResolver = Nothing
            While reader.Read()
                szElementName = reader.Name
                Select Case szElementName
                    Case "AReg"
                        m_AReg = reader.ReadInnerXml
                    Case "XReg"
                        m_XReg = reader.ReadInnerXml
                    Case "YReg"
                        m_YReg = reader.ReadInnerXml
                    Case "SRReg"
                        m_SRReg = reader.ReadInnerXml
                    Case "SPReg"
                        m_SPReg = reader.ReadInnerXml
                    Case "PCReg"
                        m_PCReg = reader.ReadInnerXml
                    Case "BreakpointDetails"
                        Dim szXML As String = reader.ReadInnerXml

                        Dim cb As New cBreakpoint
                        cb.Decode(szXML)
                        m_cBreakPoints.Add(cb)

                    Case "LabelText"
                        szLabel = reader.ReadString
                    Case "LabelValue"
                        nLabelValue = Convert.ToInt32(reader.ReadString)
                        Dim cLab As New cLabel(szLabel, nLabelValue, "~!~GLOBAL~!~", "filescope", 0, False)
                        m_cLabels.Add(cLab)
                    Case "Watch"
                        nAddress = Convert.ToInt32(reader.ReadString)
                        cWatch = New WatchInfo(nAddress, "", "")
                    Case "WatchLabel"
                        cWatch.m_szVarLab = reader.ReadString
                    Case "WatchComment"
                        cWatch.m_szComment = reader.ReadString
                        m_lWatchList.Add(cWatch)
                    Case "MemoryDump"
                        byMemoryDump = Convert.FromBase64String(reader.ReadInnerXml)
                End Select
            End While
            reader.Close()
            End Using

            Dim p As Integer
            For p = 0 To byMemoryDump.Count - 1
                m_byBuffer(p) = byMemoryDump(p)
            Next

            Return 1
        Catch ex As Exception

        End Try
    End Function

    Public Function SaveState(ByVal szFile As String) As Integer
        Try

            Using writer As XmlTextWriter = New XmlTextWriter(szFile, System.Text.Encoding.UTF8)
            writer.Formatting = Formatting.Indented
            writer.Indentation = 4
            writer.WriteStartDocument(True)

            writer.WriteComment(" DO NOT EDIT THIS FILE! ")
            writer.WriteComment(" Application version : " & My.Settings.cfgAppVersion & " ")
            writer.WriteStartElement("DebuggerState")

            writer.WriteStartElement("AReg")
            writer.WriteString(m_AReg)
            writer.WriteEndElement()

            writer.WriteStartElement("XReg")
            writer.WriteString(m_XReg)
            writer.WriteEndElement()

            writer.WriteStartElement("YReg")
            writer.WriteString(m_YReg)
            writer.WriteEndElement()

            writer.WriteStartElement("SRReg")
            writer.WriteString(m_SRReg)
            writer.WriteEndElement()

            writer.WriteStartElement("SPReg")
            writer.WriteString(m_SPReg)
            writer.WriteEndElement()

            writer.WriteStartElement("PCReg")
            writer.WriteString(m_PCReg)
            writer.WriteEndElement()

            writer.WriteStartElement("WatchList")
            For Each cw As WatchInfo In m_lWatchList
                writer.WriteStartElement("Watch")
                writer.WriteString(cw.m_nAddress)
                writer.WriteEndElement()

                writer.WriteStartElement("WatchLabel")
                writer.WriteString(cw.m_szVarLab)
                writer.WriteEndElement()

                writer.WriteStartElement("WatchComment")
                writer.WriteString(cw.m_szComment)
                writer.WriteEndElement()

            Next
            writer.WriteEndElement()

            writer.WriteStartElement("Labels")
            For Each cl As cLabel In m_cLabels
                writer.WriteStartElement("Label")
                writer.WriteStartElement("LabelText")
                writer.WriteString(cl.GetLabel)
                writer.WriteEndElement()

                writer.WriteStartElement("LabelValue")
                writer.WriteString(cl.GetAddress)
                writer.WriteEndElement()
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()

            writer.WriteStartElement("Breakpoints")
            For Each Bpt As cBreakpoint In m_cBreakPoints
                writer.WriteStartElement("BreakpointLine")
                writer.WriteString(Bpt.nValue)
                writer.WriteEndElement()

                writer.WriteStartElement("BreakpointDetails")
                writer.WriteString(Bpt.Encode)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()

            writer.WriteStartElement("MemoryDump")
            writer.WriteBase64(m_byBuffer, 0, m_byBuffer.Length)
            writer.WriteEndElement()

            writer.WriteEndElement()
            writer.WriteEndDocument()
            writer.Close()
            End Using

            Return 1
        Catch ex As Exception
            Trace.WriteLine("SaveState : " & ex.Message)
            Return 0
        End Try
    End Function

    Private Sub AddDefaultWatches()
        If My.Settings.cfgDefaultWatches <> "empty" And My.Settings.cfgDefaultWatchesEnabled Then
            Dim szVarList() As String = My.Settings.cfgDefaultWatches.Split(";"c)
            Dim nAddress As Integer = 0

            For Each var As String In szVarList
                If var.StartsWith("$") Then
                    var = var.Replace("$", "")
                    nAddress = Convert.ToInt32(var, 16)
                Else
                    nAddress = Convert.ToInt32(var, 10)
                End If

                m_lWatchList.Add(New WatchInfo(nAddress, "", ""))
            Next
        End If
    End Sub

    Public Function GetMemBuffer() As Byte()
        Return m_byBuffer
    End Function

    Public Function GetRAMBuffer(ByVal nRAMStart, ByVal nRAMEnd) As Byte()
        'Get the RAM
        Dim vBufferByte(2) As Byte
        ReDim vBufferByte(CInt(nRAMEnd - nRAMStart))
        Dim szi As Integer = 0
        For vMemoryAddress = nRAMStart To nRAMEnd Step 1
            vBufferByte(szi) = m_byBuffer(vMemoryAddress)
            szi += 1
        Next

        Return vBufferByte
    End Function

    Public Function GetMemory(ByVal nAddr As Integer)
        Return m_byBuffer(nAddr)
    End Function

    Public Sub SetMemory(ByVal nAddr As Integer, ByVal nValue As Byte)
        m_byBuffer(nAddr) = nValue
    End Sub

    Public Sub SetMemory(ByVal nStartAddr As Integer, ByVal nEndAddr As Integer, ByVal nValue As Byte)
        For i As Integer = nStartAddr To nEndAddr
            m_byBuffer(i) = nValue
        Next i

    End Sub

    Public Sub CopyMemory(ByVal nStartAddr As Integer, ByVal nEndAddr As Integer, ByVal nDestAddr As Integer)
        ' Array.Copy reads an overlapping source before it is overwritten.
        Array.Copy(m_byBuffer, nStartAddr, m_byBuffer, nDestAddr, nEndAddr - nStartAddr + 1)
    End Sub

    Public Sub ClearRegisters()
        m_AReg = 0
        m_XReg = 0
        m_YReg = 0
        m_SRReg = &H20
        m_SPReg = &HFF
    End Sub

    Public Function BreakpointExists(ByVal nAddress As Integer) As Boolean
        Dim bp As Boolean = False
        For Each b As cBreakpoint In m_cBreakPoints
            If b.nValue = nAddress Then
                bp = True
                Exit For
            End If
        Next
        Return bp
    End Function

    Public Sub AddBreakpoint(ByVal nSource As Integer, ByVal nTest As Integer, ByVal nValue As Integer, ByVal nAddress As Integer, ByVal bEnabled As Boolean, Optional bOneShot As Boolean = False)
        Dim cBpt As New cBreakpoint
        cBpt.bEnabled = bEnabled
        cBpt.eSource = nSource
        cBpt.eType = nTest
        cBpt.nValue = nValue
        cBpt.nSourceVal = nAddress
        cBpt.bOneShot = bOneShot

        m_cBreakPoints.Add(cBpt)
    End Sub

    Public Sub DeleteBreakpoints()
        m_cBreakPoints.Clear()
    End Sub

    Public Function CurrentInstruction() As Byte
        Return m_byBuffer(m_PCReg)
    End Function

    Public Sub RemoveBreakpoint(ByVal szBreakpoint As String, Optional bOneshot As Boolean = False)
        Trace.WriteLine("Remove : " & szBreakpoint)
        Dim nCount As Integer = 1
        For Each cb As cBreakpoint In m_cBreakPoints
            If cb.ToString = szBreakpoint And cb.bOneShot = bOneshot Then
                m_cBreakPoints.Remove(nCount)
                Exit For
            End If
            nCount += 1
        Next
    End Sub

    Public Sub RemoveBreakpoint(ByVal nAddress As Integer)
        Dim nCount As Integer = 1
        For Each cb As cBreakpoint In m_cBreakPoints
            If cb.nValue = nAddress Then
                m_cBreakPoints.Remove(nCount)
                Exit For
            End If
            nCount += 1
        Next
    End Sub

    Public Sub DisableBreakpoint(ByVal szBreakpoint As String)
        Trace.WriteLine("Disable : " & szBreakpoint)
        Dim nCount As Integer = 1
        For Each cb As cBreakpoint In m_cBreakPoints
            If cb.ToString = szBreakpoint Then
                m_cBreakPoints(nCount).bEnabled = False
                Exit For
            End If
            nCount += 1
        Next

    End Sub

    Public Sub DisableAllBreakpoints()
        Trace.WriteLine("Disable All")

        For Each cb As cBreakpoint In m_cBreakPoints
            cb.bEnabled = False
        Next
    End Sub

    Public Sub EnableAllBreakpoints()
        Trace.WriteLine("Enable All")

        For Each cb As cBreakpoint In m_cBreakPoints
            cb.bEnabled = True
        Next
    End Sub

    Public Sub EnableBreakpoint(ByVal szBreakpoint As String)
        Trace.WriteLine("Enable : " & szBreakpoint)
        Dim nCount As Integer = 1
        For Each cb As cBreakpoint In m_cBreakPoints
            If cb.ToString = szBreakpoint Then
                m_cBreakPoints(nCount).bEnabled = True
                Exit For
            End If
            nCount += 1
        Next
    End Sub
End Class
