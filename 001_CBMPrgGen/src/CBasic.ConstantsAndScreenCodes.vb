Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class CBasic


    '	***************************************************************************************************
    '	Function.......: LoadConstants
    '	Purpose........: Fill the collection object with user constants
    '	Params.........: 
    '	***************************************************************************************************
    Sub LoadConstants()
        Dim idx As Integer
        Dim uConst As Constants.tConstant

        '
        'Clear the collection before loading it with the constants
        '
        m_cConstants.Clear()

        ' The collection is cleared first, so calling this again never duplicates entries. An
        ' empty name list leaves it empty.
        For idx = 0 To My.Settings.cfgCstNames.Count - 1
            With uConst
                ' Values are read with the same index, so cfgCstValues needs at least as many
                ' entries as cfgCstNames. Extra values are ignored.
                .sConstant = My.Settings.cfgCstNames(idx)
                .sValue = My.Settings.cfgCstValues(idx)
            End With
            'Adding the structure to the collection

            m_cConstants.Add(uConst)
        Next idx

    End Sub

    '	***************************************************************************************************
    '	Function.......: IsConstant
    '	Purpose........: Test if a given string is a defined constant. Converts HEX numbers to DEC
    '	Params.........: 
    '	Returns........: TRUE or FALSE
    '	***************************************************************************************************
    Function IsConstant(ByVal szConst As String, ByRef szValue As String) As Boolean
        ' Option Compare Text makes the name match case-insensitive. A "$" value becomes decimal
        ' text, so "$FF" gives "255" and "$FFFFFFFF" gives "-1". Invalid hex digits or more than
        ' eight of them throw, and every "$" is removed, not just the first.
        Dim bResult As Boolean = False
        Dim uConst As Constants.tConstant

        '
        'Load the passed value in case we need it
        '
        szValue = ""

        '
        'Search the collection for the passed value...
        '
        For Each uConst In m_cConstants
            '
            'Got it ?
            '
            If (uConst.sConstant = szConst) Then
                '
                'YES :	
                '
                bResult = True
                '
                'Is value an HEX number ?
                '
                If (uConst.sValue.StartsWith("$")) Then
                    '
                    'YES : Will have to process here as the value can be loaded with an hex constant, which cannot be
                    'handled by CConvert (numeric constants are either hex or dec...)
                    '
                    szValue = Convert.ToInt32(uConst.sValue.Replace("$", ""), 16).ToString
                Else
                    '
                    'NO : szValue = uConst.value -> Value can be handled by caller (CConvert for example)
                    '
                    szValue = uConst.sValue
                End If
                ' Only the first match counts, so a duplicate name defined later is never
                ' returned.
                Exit For
            End If

        Next

        ' When no name matches, this is False and szValue stays "".
        IsConstant = bResult

    End Function

    Sub DumpConstants()
        Dim uConst As Constants.tConstant

        For Each uConst In m_cConstants
            'Dump structure fields in the VB.NET immediate window for debug purposes
            '
            Trace.WriteLine("Constant : " & uConst.sConstant & " Value : " & uConst.sValue)
        Next

    End Sub

    '
    '	**************************************************************************************************
    '	Function.......: LoadScreenCodes
    '	Purpose........: Load screen code constants according to current target machine
    '	Returns........: True on success, False on error
    '	**************************************************************************************************
    Function LoadScreenCodes() As Boolean

        ' This stays False only if the C64 branch gets a source other than 0, 1 or 2.
        LoadScreenCodes = False

        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.C128
                'C128 screen codes
                Select Case My.Settings.cfgScreenCodeSource
                    Case 0  'FROM TOK64 TABLE
                        LoadC128Tok64ScreenCodes()
                        m_bBasTextCodes = False
                        LoadScreenCodes = True
                    Case 1  'FROM BASTEXT TABLES
                        LoadC128BasTextScreenCodes()
                        m_bBasTextCodes = True
                        LoadScreenCodes = True
                    Case 2  'FROM CUSTOM SCREEN CODES
                        ' Custom codes leave m_bBasTextCodes at its previous value.
                        LoadScreenCodes = CBool(LoadCustomScreenCodes())
                    ' For C128, an unknown source returns True without loading any table.
                    Case Else
                        LoadScreenCodes = True
                End Select
            Case Constants.targetMachine.Plus4
                'Plus/4 screen codes
                LoadPlus4ScreenCodes()
                LoadScreenCodes = True

            ' Any machine other than C128 and Plus/4 gets the C64 tables.
            Case Else
                'Defaults to C64
                Select Case My.Settings.cfgScreenCodeSource
                    Case 0  'FROM TOK64 TABLE
                        LoadTok64ScreenCodes()
                        m_bBasTextCodes = False
                        LoadScreenCodes = True
                    Case 1  'FROM BASTEXT TABLES
                        LoadBasTextScreenCodes()
                        m_bBasTextCodes = True
                        LoadScreenCodes = True
                    Case 2  'FROM CUSTOM SCREEN CODES
                        LoadScreenCodes = CBool(LoadCustomScreenCodes())
                End Select
        End Select

    End Function

End Class
