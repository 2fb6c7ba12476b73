Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property
        
        Friend ReadOnly Property _1296900823_Backup_Green_Button() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("1296900823_Backup_Green_Button"), System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property GemBackup() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("GemBackup"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
