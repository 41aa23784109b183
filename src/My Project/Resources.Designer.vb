' My.Resources for ALNOZA, written by hand (the project's generated file was not in the first commit).
' Reads the images of My Project/Resources.resx, embedded as "ALNOZA.Resources.resources"; the images are blank placeholders.
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("ALNOZA.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Private Function Picture(ByVal name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name, resourceCulture), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property _21() As Global.System.Drawing.Bitmap
            Get
                Return Picture("_21")
            End Get
        End Property

        Friend ReadOnly Property _30() As Global.System.Drawing.Bitmap
            Get
                Return Picture("_30")
            End Get
        End Property

        Friend ReadOnly Property GodLostFocusButtonNew() As Global.System.Drawing.Bitmap
            Get
                Return Picture("GodLostFocusButtonNew")
            End Get
        End Property

        Friend ReadOnly Property help() As Global.System.Drawing.Bitmap
            Get
                Return Picture("help")
            End Get
        End Property

        Friend ReadOnly Property index() As Global.System.Drawing.Bitmap
            Get
                Return Picture("index")
            End Get
        End Property

        Friend ReadOnly Property SKJESUS1() As Global.System.Drawing.Bitmap
            Get
                Return Picture("SKJESUS1")
            End Get
        End Property

    End Module
End Namespace
