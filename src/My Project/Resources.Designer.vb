' Strongly typed access to My Project\Resources.resx: the License text and the ProGoldLogo image.
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("InstallProGold.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property License() As String
            Get
                Return ResourceManager.GetString("License")
            End Get
        End Property

        Friend ReadOnly Property ProGoldLogo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ProGoldLogo"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
