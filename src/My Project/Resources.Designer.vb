Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Typed access to the resources in My Project/Resources.resx; the SQL scripts are read by name
    ''' through ResourceManager.GetString.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("auditDB_MsSql.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ReleaseDate() As String
            Get
                Return ResourceManager.GetString("ReleaseDate")
            End Get
        End Property

        Friend ReadOnly Property folder_open() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folder_open"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
