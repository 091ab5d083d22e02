Partial Public Class frmDebugger
    Inherits System.Windows.Forms.Form

    '
    ' LOAD
    '
    Private Sub LoadVICESnapshot()
        If Not (frmMain.m_project.TargetMachineType = Constants.targetMachine.C64 Or
                frmMain.m_project.TargetMachineType = Constants.targetMachine.C128 Or
                frmMain.m_project.TargetMachineType = Constants.targetMachine.VIC20 Or
                frmMain.m_project.TargetMachineType = Constants.targetMachine.VIC20_3K Or
                frmMain.m_project.TargetMachineType = Constants.targetMachine.VIC20_8K) Then
            MessageBox.Show("Only C64, C128 or VIC 20 VICE Snapshot files can be used.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim name As String = My.Settings.cfgOverlay
        'NOTE: Not using common dialogs in debug mode because the not allowed by Application.DoEvents when paused at breakpoints

        If Not System.IO.File.Exists(name) Then
            MessageBox.Show("Snapshot file '" & name & "' does not exist.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim fi As New System.IO.FileInfo(name)
        ' The limit is 10% above the file size, for example a 65000-byte file gives 71500. The
        ' Double product is rounded when converted to Long.
        Dim nMaxLength As Long = fi.Length * 1.1

        Dim oSnapShot As New cSnapShot
        ' Every check runs before the first write, so a rejected or unreadable snapshot leaves the
        ' emulated memory untouched.
        If Not oSnapShot.Load(name, nMaxLength) Then
            MessageBox.Show("Error loading snapshot file '" & name & "'.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim machine As String = oSnapShot.GetMachineName()
        Dim bError As Boolean = False
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.C64
                If Not machine.StartsWith("C64") Then bError = True
            Case Constants.targetMachine.C128
                If Not machine.StartsWith("C128") Then bError = True
            Case Constants.targetMachine.VIC20, Constants.targetMachine.VIC20_3K, Constants.targetMachine.VIC20_8K
                ' One prefix covers all three VIC 20 configurations, so the snapshot's memory
                ' expansion is not checked here.
                If Not machine.StartsWith("VIC") Then bError = True
        End Select
        If bError Then
            MessageBox.Show("The snapshot file '" & name & "' is not valid for the target machine", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim o() As Byte
        Dim romlist As String = ""
        ' The buffer is 66001 bytes, enough for a full 64 KB image at indexes 0-65535. It is
        ' reused for the ROM data, so the RAM has to be copied out before any ROM block is fetched
        ' into it.
        ReDim o(0 To 66000) 'The RAM of the biggest architecture

        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.C64
                oSnapShot.GetC64RAMBlock(o)
                For i As Integer = 0 To 65535
                    oEMU.SetMemory(i, o(i))
                Next

                Dim StackP() As Byte
                ReDim StackP(0 To 300)
                Dim k As Integer = 0
                ' Page 1 ($0100-$01FF) goes into StackP(0) to StackP(255). The remaining elements
                ' up to 300 stay zero.
                For i As Integer = 256 To 511
                    StackP(k) = o(i)
                    k += 1
                Next
                oEMU.SetStack(StackP)

                ' The ROM data is read as one run from index 0: 8 KB KERNAL, 8 KB BASIC, then 4 KB
                ' character data, so k ends at 20480. It is written after the RAM and overwrites
                ' those addresses.
                If oSnapShot.GetC64ROMBlock(o, Constants.ROMType.BASIC) <> -1 Then
                    k = 0
                    For i As Integer = 57344 To 65535 'KERNAL ROM
                        oEMU.SetMemory(i, o(k))
                        k += 1
                    Next
                    For i As Integer = 40960 To 49151 'BASIC ROM
                        oEMU.SetMemory(i, o(k))
                        k += 1
                    Next
                    For i As Integer = 53248 To 57343 'Character Generator ROM
                        oEMU.SetMemory(i, o(k))
                        k += 1
                    Next
                Else
                    romlist = " (no ROM information)"
                End If

            Case Constants.targetMachine.C128
                oSnapShot.GetC128RAMBlock(o)
                For i As Integer = 0 To 65535
                    oEMU.SetMemory(i, o(i))
                Next

                ' This uses the same 8 KB + 8 KB + 4 KB layout and order as the C64 ROM block.
                If oSnapShot.GetC128ROMBlock(o, Constants.ROMType.BASIC) <> -1 Then
                    Dim k As Integer = 0
                    For i As Integer = 57344 To 65535
                        oEMU.SetMemory(i, o(k))
                        k += 1
                    Next
                    For i As Integer = 40960 To 49151
                        oEMU.SetMemory(i, o(k))
                        k += 1
                    Next
                    For i As Integer = 53248 To 57343
                        oEMU.SetMemory(i, o(k))
                        k += 1
                    Next
                Else
                    romlist = " (no ROM information)"
                End If

            Case Constants.targetMachine.VIC20, Constants.targetMachine.VIC20_3K, Constants.targetMachine.VIC20_8K
                Dim expansion As Byte = 0
                oSnapShot.GetVIC20RAMBlock(o, expansion)

                Dim StackP() As Byte
                ReDim StackP(0 To 300)
                Dim k As Integer = 0
                For i As Integer = 256 To 511
                    StackP(k) = o(i)
                    k += 1
                Next
                oEMU.SetStack(StackP)

                'Load always regular memory
                Dim l As Integer = 0
                For i As Integer = 0 To 1023
                    oEMU.SetMemory(i, o(l))
                    l += 1
                Next

                For i As Integer = 4096 To 8191      '4  KB
                    oEMU.SetMemory(i, o(l))
                    l += 1
                Next

                For i As Integer = 37888 To 39935      '2  KB
                    oEMU.SetMemory(i, o(l))
                    l += 1
                Next

                ' Each set bit adds the next block from the buffer. For example, expansion = &H3
                ' moves l from 7168 to 18432.
                If (expansion And &H1) = &H1 Then
                    For i As Integer = 1024 To 4095      'Add 3 KB
                        oEMU.SetMemory(i, o(l))
                        l += 1
                    Next
                End If

                If (expansion And &H2) = &H2 Then
                    For i As Integer = 8192 To 16383     'Add 8 KB
                        oEMU.SetMemory(i, o(l))
                        l += 1
                    Next
                End If
                If (expansion And &H4) = &H4 Then
                    For i As Integer = 16384 To 24575    'Add 8 KB
                        oEMU.SetMemory(i, o(l))
                        l += 1
                    Next
                End If

                If (expansion And &H8) = &H8 Then
                    For i As Integer = 24576 To 32767    'Add 8 KB
                        oEMU.SetMemory(i, o(l))
                        l += 1
                    Next
                End If

                If (expansion And &H20) = &H20 Then                      '8k cartridge
                    For i As Integer = 40960 To 49151    'Add 8 KB
                        oEMU.SetMemory(i, o(l))
                        l += 1
                    Next
                End If

                'Load ROM
                Dim nROMBytes As Integer = oSnapShot.GetVICROMBlock(o, expansion)
                If Not (nROMBytes = -1) Then
                    ' The ROM buffer is read from the start again: 8 KB + 8 KB + 4 KB, leaving l
                    ' at 20480 before the I/O copy.
                    l = 0
                    For i As Integer = 57344 To 65535 'Kernel $E000-$FFFF
                        oEMU.SetMemory(i, o(l))
                        l += 1
                    Next
                    For i As Integer = 49152 To 57343 'BASIC $C000-$DFFF
                        oEMU.SetMemory(i, o(l))
                        l += 1
                    Next
                    For i As Integer = 32768 To 36863 'Character ROM $8000-$8FFF
                        oEMU.SetMemory(i, o(l))
                        l += 1
                    Next

                    'Since the Kernel replaces the I/O after $E000 we do not save/restore
                    'io-related things in the singleSteps. This prevents beeing able to use
                    'IO data aside what we know about the kernel that will always be on the designed location
                    'and because is not yet reversible modification in the intruction. At least not with the MF CPU
                    'Reenter to memory the same maps as the I/O resources
                    Dim Start As Integer = 0
                    If (expansion And &HFF) Then             'VIC-I O feedback
                        Start = &H2000
                    ElseIf (expansion And &HF0) Then   'VIA 1 (NOT AVAIABLE)
                        Start = &H3000
                    ElseIf (expansion And &HF) Then   'VIA 2 (NOT AVAIABLE)
                        Start = &H4000
                    ElseIf (expansion And &H100) Then 'RAM/ROM BLK1 (3  KB)
                        Start = &H5000
                    ElseIf (expansion And &H200) Then 'RAM/ROM BLK2 (8  KB)
                        Start = &H6000
                    ElseIf (expansion And &H400) Then 'RAM/ROM BLK3 (8  KB)
                        Start = &H7000
                    ElseIf (expansion And &H800) Then 'RAM/ROM BLK4 (8  KB)
                        Start = &HA000
                    ElseIf (expansion And &H2000) Then 'RAM/ROM BLK5 (8  KB)
                        Start = &HB000
                    End If

                    'Copies the I/O content next to the Kernel map in the same order than the VIC did.
                    ' Only bytes the ROM block holds past the character ROM are copied: the rest of
                    ' the buffer is left over from the RAM, which must not be written over.
                    For i As Integer = Start To Start + Math.Min(&H3FFF, nROMBytes - l - 1)
                        oEMU.SetMemory(i, o(l))
                        l += 1
                    Next
                Else
                    romlist = " (no ROM information)"
                End If
        End Select

        ' This runs after every write, so the view shows the complete loaded state.
        RefreshDebugMemory()

        ' romlist stays empty when ROM data was found.
        tssHelpLabel.Text = "Loaded snapshot file " & name & romlist
    End Sub

End Class
