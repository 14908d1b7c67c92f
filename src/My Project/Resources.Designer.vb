Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The add-in's shared pictures (logo and menu images), read from Resources.resx.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("CriticalPath2020.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property OBTEREL_Logo_2017() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OBTEREL_Logo_2017"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OthSettings_Create() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OthSettings_Create"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OthSettings_Delete() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OthSettings_Delete"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OthSettings_Exit() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OthSettings_Exit"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OthSettings_Rename() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OthSettings_Rename"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OthSettings_Save() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OthSettings_Save"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
