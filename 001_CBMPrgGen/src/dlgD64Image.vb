''' <summary>
''' Lets the user pick one program from a disk image. On load, the image named in the constructor is
''' read through cD64Image, its directory is listed in lstD64 and the image name is shown in upper
''' case. On OK, the selected entry is fetched and its import file name is copied out for
''' GetImportFileName.
''' </summary>
Public Class dlgD64Image

    Private m_o64Image As cD64Image = New cD64Image
    Private m_szImageName As String
    Public m_szD64ImportFileName As String


    Public Sub New(ByVal szImageName As String)
        Me.InitializeComponent()
        m_szImageName = szImageName
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If lstD64.SelectedIndex = -1 Then
            MessageBox.Show("Select a program, or cancel.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            ' List positions start at 0 while GetProgram is passed a number from 1, so the first
            ' listed entry is requested as 1.
            m_o64Image.GetProgram(lstD64.SelectedIndex + 1)
            m_szD64ImportFileName = m_o64Image.m_szD64ImportFileName
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Public Function GetImportFileName() As String
        GetImportFileName = m_szD64ImportFileName
    End Function

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgD64Image_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_o64Image.GetPRGImage(m_szImageName)
        m_o64Image.DisplayDirectory(lstD64)
        txtD64Image.Text = m_o64Image.GetDiskImageName().ToUpper
    End Sub
End Class
