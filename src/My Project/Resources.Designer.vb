Option Strict On
Option Explicit On

Namespace My.Resources

    '厳密に型指定されたリソース クラス。ローカライズされた文字列などを検索します。
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("競技結果差込印刷.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property certificate_128() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("certificate_128"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
