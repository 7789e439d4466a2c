' Written by hand (there is no resource code generator in the build): one property for each
' entry of Resources.resx, embedded as SmartIMS.Resources.resources.
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("SmartIMS.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Private Function GetImage(name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name, Culture), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property about() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("about")
            End Get
        End Property

        Friend ReadOnly Property certificate_broken() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("certificate_broken")
            End Get
        End Property

        Friend ReadOnly Property certificate_new() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("certificate_new")
            End Get
        End Property

        Friend ReadOnly Property document_certificate() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("document_certificate")
            End Get
        End Property

        Friend ReadOnly Property Download_File() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Download_File")
            End Get
        End Property

        Friend ReadOnly Property server_to_client() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("server_to_client")
            End Get
        End Property

        Friend ReadOnly Property iCserversocket_64() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("iCserversocket_64", Culture), Global.System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
