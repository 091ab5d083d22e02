''' <summary>
''' Shows the sample-program notice and saves the user's answer in cfgNagSampleProgs at once.
''' </summary>
Module SampleProgs

    Public Sub Nag()
        If MiscFunctions.Nag("Loading a sample program does not add it to the current project.") Then
            My.Settings.cfgNagSampleProgs = True
        Else
            My.Settings.cfgNagSampleProgs = False
        End If
        My.Settings.Save()
    End Sub


End Module
