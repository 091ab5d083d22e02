Option Strict On
Option Explicit On

Namespace My.Resources

    'The images of the project types that a row shows (blank placeholders).
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("RecentFileItem.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Private Function GetBitmap(ByVal name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property openc128() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("openc128")
            End Get
        End Property

        Friend ReadOnly Property openc16() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("openc16")
            End Get
        End Property

        Friend ReadOnly Property OpenC64() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("OpenC64")
            End Get
        End Property

        Friend ReadOnly Property openMega65() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("openMega65")
            End Get
        End Property

        Friend ReadOnly Property openp4() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("openp4")
            End Get
        End Property

        Friend ReadOnly Property openPET() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("openPET")
            End Get
        End Property

        Friend ReadOnly Property openv20() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("openv20")
            End Get
        End Property

        Friend ReadOnly Property openX16() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("openX16")
            End Get
        End Property
    End Module
End Namespace
